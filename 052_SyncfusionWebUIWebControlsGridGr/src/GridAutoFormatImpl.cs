/*
 * Maps grid auto-format display names to CSS file names and to an enum, and builds the designer's
 * list of auto-formats and the settings object for the current format. The name array, the CSS
 * array and the enum are parallel by position: index 0 is "Office 2003 Blue", "blue_2003.css" and
 * BlueOffice2003. Name lookups use Array.IndexOf on the name array, then reuse the index in the
 * CSS array or cast it to the enum. GetCurrentAutoFormat caches one settings object and rebuilds
 * it when the grid's auto-format name changes.
 */
using System;
using System.Web.UI;
using System.Web.UI.Design;
using Syncfusion.Windows.Forms.Grid.Grouping;
using Syncfusion.Web.UI.WebControls.Shared.Common;
using Syncfusion.Web.UI.WebControls.Shared.Common.Designers;

namespace Syncfusion.Web.UI.WebControls.Grid.Grouping
{
	internal class GridAutoFormatImpl : AutoFormatImpl
	{
		/// <summary>
		/// Order is significant. Each position must line up with the same position in
		/// c_arrAutoFormatCSSLinks and in GridAutoFormat, and all three hold 20 entries.
		/// </summary>
		private static readonly string[] c_arrAutoFormats = new string[] 
		{
			"Office 2003 Blue", 
			"Office 2003 Olive",
			"Office 2003 Silver", 
			"Monochrome",	
			"Vista",
			"Chrome",
            "Office 2007 Blue",
            "Office 2007 Silver",
            "Office 2007 Black",
			"MAC",
            "VS 2008",
            "WM Player",
            "Green",
            "Orange",
            "Navy Blue",
            "Dark Khaki",
            "Black",
            "Ivory",
            "Dark Yellow Green",
            "Sandy Brown"
		};

		private static readonly string[] c_arrAutoFormatCSSLinks = new string[] 
		{
			"blue_2003.css", 
			"olive_2003.css", 
			"silver_2003.css",
			"monochrome.css", 
			"vista.css", 
			"chrome.css", 
            "office2007_blue.css", 
            "office2007_silver.css", 
            "office2007_black.css",
			"mac.css", 
            "VS2008.css",
			"wmplayer.css",
            "green.css",
            "orange.css",
            "navy_blue.css",
            "dark_khaki.css",
            "black.css",
            "ivory.css",
            "dark_yellow_green.css",
            "sandy_brown.css"
		};

		/// <summary>
		/// Members are numbered 0 to 19 in declaration order. GetAutoFormat casts a name-array
		/// index straight to this enum, so reordering either one breaks the mapping.
		/// </summary>
		internal enum GridAutoFormat
		{
			BlueOffice2003,
			OliveOffice2003,
			SilverOffice2003,
			Monochrome,
			Vista,
			Chrome,
            Office2007Blue,
            Office2007Silver,
            Office2007Black,
			MAC,
            VS2008,
            WMPlayer,
            Green,
            Orange,
            NavyBlue,
            DarkKhaki,
            Black,
            Ivory,
            DarkYellowGreen,
            SandyBrown,
		}

        /// <summary>
        /// This is the cached settings object. GetCurrentAutoFormat compares its Name with the
        /// grid's current AutoFormat to decide whether to rebuild it.
        /// </summary>
        private GridAutoFormatSettingBase m_mafCurrentAutoFormat;

		public GridAutoFormatImpl(IAutoFormat iHost)
			: base(iHost)
		{
		}

		public GridAutoFormat AutoFormat
		{
			get { return GetAutoFormat(); }
		}
		public GridGroupingControl GridControl
		{
			// The as cast yields null when the host control is not a GridGroupingControl.
			get	{ return base.AutoFormatControl as GridGroupingControl;	}
		}

		public string[] AutoFormats
		{
			// Returns the shared static array itself, so a change to an element is seen by every
			// instance.
			get { return c_arrAutoFormats; }
		}

		public string[] AutoFormatCSSLinks
		{
			get { return c_arrAutoFormatCSSLinks; }
		}

		#region Functions

		public string GetAutoFormatCSSLink(string sAutoFormat)
		{
			string sResult = "";

			// The match is exact and case-sensitive. For example, "Vista" is found at index 4 and
			// gives "vista.css", while any unknown name leaves the empty string.
			int nIndex = Array.IndexOf(AutoFormats, sAutoFormat);
			if(nIndex != -1)
			{
				sResult = c_arrAutoFormatCSSLinks[nIndex];
			}

			return sResult;
		}

		public DesignerAutoFormatCollection GetDesignerAutoFormats()
		{
			DesignerAutoFormatCollection dafcResult = new DesignerAutoFormatCollection();
			
			// Adds one designer entry for each name the base class reports for the host control,
			// in that order.
			string[] arrCommonAutoFormats = GetAutoFormats(AutoFormatControl);

			for(int i = 0; i < arrCommonAutoFormats.Length; i++)
			{
				string sName = arrCommonAutoFormats[i];
				// The format name is passed both as the display name and as the key that the host
				// resolves into a CSS URL.
				CommonDesignerAutoFormat daResult = CreateAutoFormat(sName, arrCommonAutoFormats[i]);
				dafcResult.Add(daResult);
			}

			return dafcResult;
		}
		
		private CommonDesignerAutoFormat CreateAutoFormat(string sName, string sCssLink)
		{
			string sCssLinkUrl = AutoFormatControl.GetAutoFormatCSSLink(sCssLink);
			return new CommonDesignerAutoFormat(sName, sCssLinkUrl);
		}

		private GridAutoFormat GetAutoFormat()
		{
			// An unknown or null name falls back to BlueOffice2003. For example, "Chrome" is found
			// at index 5 and casts to GridAutoFormat.Chrome.
			string sName = AutoFormatControl.AutoFormat;
			GridAutoFormat maf = GridAutoFormat.BlueOffice2003;
			int nIndex = Array.IndexOf(AutoFormats, sName);
			if(nIndex != -1)
			{
				maf = (GridAutoFormat)nIndex;
			}

			return maf;
		}

		internal GridAutoFormatSettingBase GetCurrentAutoFormat()
		{
			// A new settings object is built only when nothing is cached or when the cached Name
			// differs from the grid's AutoFormat. Otherwise the same instance is returned.
			if (m_mafCurrentAutoFormat == null || m_mafCurrentAutoFormat.Name != GridControl.AutoFormat )
			{
				GridAutoFormat maf = GetAutoFormat();

				// Every enum value is handled. The three Office 2003 formats get Simple,
				// Monochrome and the eight color formats get Advanced, and the remaining eight
				// formats get Vista.
				switch ( maf )
				{
					case GridAutoFormat.BlueOffice2003:
					case GridAutoFormat.OliveOffice2003:
					case GridAutoFormat.SilverOffice2003:
				
					m_mafCurrentAutoFormat = new GridAutoFormatSetting_Simple(AutoFormatControl);
						break;

					case GridAutoFormat.Monochrome:
					case GridAutoFormat.Green:
					case GridAutoFormat.Orange:
					case GridAutoFormat.NavyBlue:
					case GridAutoFormat.DarkKhaki:
					case GridAutoFormat.Black:
					case GridAutoFormat.Ivory:
					case GridAutoFormat.DarkYellowGreen:
					case GridAutoFormat.SandyBrown:
						m_mafCurrentAutoFormat = new GridAutoFormatSetting_Advanced(AutoFormatControl);
						break;

					case GridAutoFormat.Vista:
					case GridAutoFormat.Chrome:
                    case GridAutoFormat.Office2007Blue:
                    case GridAutoFormat.Office2007Silver:
                    case GridAutoFormat.Office2007Black:
					case GridAutoFormat.MAC:
                    case GridAutoFormat.VS2008:
					case GridAutoFormat.WMPlayer:
						m_mafCurrentAutoFormat = new GridAutoFormatSetting_Vista(AutoFormatControl);
						break;
				}
			}
			return m_mafCurrentAutoFormat; 
		}
		#endregion
	}
}
