/*
 * Supplies the grid designer's verbs and their handlers, all acting on the grid through the
 * designer passed to the constructor. Two verbs add or remove the pager and navigator bars in
 * ButtonBars; four copy, paste, save or load the engine schema as XML; four do the same for the
 * look and feel. After each change the handlers call the designer's NotifyChanges so the host sees
 * the grid as modified. Clipboard and file input is read through an XmlTextReader with no
 * resolver, and the user confirms before existing settings are replaced.
 */
using System;
using System.IO;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Xml;
using System.Xml.Serialization;
using System.Web.UI;


namespace Syncfusion.Web.UI.WebControls.Grid.Grouping.Design
{
	internal class WebGridDesignerUtils
	{
		GridGroupingWebControlDesigner designer;
		/// <summary>
		/// Created on the first WriteSchema for the engine's runtime type at that moment, then
		/// reused for every later write.
		/// </summary>
		private XmlSerializer xmlSerializer;

		internal WebGridDesignerUtils(GridGroupingWebControlDesigner designer)
		{
			this.designer = designer;
		}

		/// <summary>
		/// A new collection of ten verbs is built on each call.
		/// </summary>
		public DesignerVerbCollection CreateVerbs()
		{
			DesignerVerbCollection verbs =  new DesignerVerbCollection();
			verbs.Add( new DesignerVerb("Show/Hide PagerBar...", new EventHandler(verbs_PagerBar)));
			verbs.Add( new DesignerVerb("Show/Hide NavigatorBar...", new EventHandler(verbs_NavigationBar)));
			verbs.Add( new DesignerVerb("Copy Schema", new EventHandler( verbs_CopySchema )));
			verbs.Add( new DesignerVerb("Paste Schema", new EventHandler( verbs_PasteSchema)));
			verbs.Add( new DesignerVerb("Save Schema ...", new EventHandler( verbs_SaveSchema )));
			verbs.Add( new DesignerVerb("Choose Schema ...", new EventHandler(verbs_ChooseSchema)));
            verbs.Add(new DesignerVerb("Copy Look and Feel", new EventHandler(verbs_CopyLookAndFeel)));
            verbs.Add(new DesignerVerb("Paste Look and Feel", new EventHandler(verbs_PasteLookAndFeel)));
            verbs.Add(new DesignerVerb("Save Look and Feel ...", new EventHandler(verbs_SaveLookAndFeel)));
            verbs.Add(new DesignerVerb("Choose Look and Feel ...", new EventHandler(verbs_ChooseLookAndFeel)));

			return verbs;
		}

		private void verbs_PagerBar(object sender, EventArgs e)
		{
			// The verb toggles: with no pager bar it offers to add one, otherwise it offers to
			// remove the existing one.
			if (designer.grid.PagerBar == null)
			{
				DialogResult result = MessageBox.Show(
					"Confirm addition of a new PagerBar with default buttons. You can edit/delete this bar later through the Grid Control's ButtonBars collection.",
					"Confirm PagerBar Addition",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Question);

				if (result == DialogResult.Yes)
				{
					PagerBar pagerBar = new PagerBar();
					// Default buttons are added before the bar joins ButtonBars; the cast below
					// requires ButtonBars to be an ArrayList at run time.
					PagerBar.AddDefaultPagerBarButtons(pagerBar);
					((System.Collections.ArrayList)designer.grid.ButtonBars).Add(pagerBar);
				}
			}
			else
			{
				DialogResult result = MessageBox.Show(
					"Confirm deletion of the PagerBar. This will delete the PagerBar and any custom buttons added to it.",
					"Confirm PagerBar Deletion",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Question);

				if (result == DialogResult.Yes)
				{
					((System.Collections.ArrayList)designer.grid.ButtonBars).Remove(designer.grid.PagerBar);
				}
			}

			// Notifies whatever the user answered; Find returns null if no ButtonBars property
			// exists, which reports a change of the whole grid.
			designer.NotifyChanges((MemberDescriptor)TypeDescriptor.GetProperties(designer.grid).Find("ButtonBars",false));
		}

		private void verbs_NavigationBar(object sender, EventArgs e)
		{
			// Same toggle as the pager bar, applied to the navigator bar.
			if (designer.grid.NavigatorBar == null)
			{
				DialogResult result = MessageBox.Show(
					"Confirm addition of a new NavigatorBar with default buttons. You can edit/delete this bar later through the Grid Control's ButtonBars collection.",
					"Confirm NavigatorBar Addition",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Question);

				if (result == DialogResult.Yes)
				{
					NavigatorBar navigatorBar = new NavigatorBar();
					NavigatorBar.AddDefaultNavigatorBarButtons(navigatorBar);
					((System.Collections.ArrayList)designer.grid.ButtonBars).Add(navigatorBar);
				}
			}
			else
			{
				DialogResult result = MessageBox.Show(
					"Confirm deletion of the NavigatorBar. This will delete the NavigatorBar and any custom buttons added to it.",
					"Confirm NavigatorBar Deletion",
					MessageBoxButtons.YesNo,
					MessageBoxIcon.Question);

				if (result == DialogResult.Yes)
				{
					((System.Collections.ArrayList)designer.grid.ButtonBars).Remove(designer.grid.NavigatorBar);
				}
			}

			designer.NotifyChanges((MemberDescriptor)TypeDescriptor.GetProperties(designer.grid).Find("ButtonBars",false));
		}

		private void verbs_CopySchema(object sender, EventArgs e)
		{
			StringWriter sw = new StringWriter();
			XmlTextWriter xtw = new XmlTextWriter(sw);
			WriteSchema(xtw);

			// The engine is serialized into a string and placed on the clipboard as text, which
			// the paste verb reads back.
			Clipboard.SetDataObject(sw.ToString());
		}

		private void verbs_PasteSchema(object sender, EventArgs e)
		{
			IDataObject data = Clipboard.GetDataObject();
			IUIService uiService = (IUIService)designer.GetService(typeof(IUIService));

			// Only text data is accepted; otherwise an error is shown through IUIService when the
			// host provides it, and silently ignored when it does not.
			if (data.GetDataPresent(DataFormats.Text))
			{
				string text = (string)data.GetData(DataFormats.Text);
				XmlTextReader reader = new XmlTextReader(new StringReader(text));
				// With no resolver, parsing fetches no external resources named in the XML.
				reader.XmlResolver = null;
				ApplySchema(reader,"the clipboard","Engine Schema " + designer.grid.ID);
			}
			else
			{
				string message = "No clipboard data found";

				if (uiService != null)
				{
					uiService.ShowError(message);
				}
			}
		}

		private void verbs_SaveSchema(object sender, EventArgs e)
		{
			FileDialog fd = new SaveFileDialog();
			fd.AddExtension = true;
			fd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*";
			if (fd.ShowDialog() == DialogResult.OK)
			{
				// The chosen file is written as UTF-8 and closed once the engine has been
				// serialized.
				XmlTextWriter xtw = new XmlTextWriter(fd.FileName,System.Text.Encoding.UTF8);
				WriteSchema(xtw);
				xtw.Close();
			}
		}

		private void verbs_ChooseSchema(object sender, EventArgs e)
		{
			FileDialog fd = new OpenFileDialog();
			fd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*";
			if (fd.ShowDialog() == DialogResult.OK)
			{
				XmlTextReader reader = new XmlTextReader(fd.FileName);
				reader.XmlResolver = null;
				// The file name without its folder is shown in the confirmation message.
				ApplySchema(reader,Path.GetFileName(fd.FileName),"Engine Schema (" + Path.GetFileName(fd.FileName)+")");
				reader.Close();
		}
		}

		private void WriteSchema(XmlTextWriter xtw)
		{
			if (xmlSerializer == null)
			{
				xmlSerializer = new XmlSerializer(designer.grid.Engine.GetType());
			}
			xmlSerializer.Serialize(xtw,designer.grid.Engine);
		}

		private void ApplySchema(XmlReader xr, string info, string undoDescription)
		{
			// The XML is parsed before the user is asked, so malformed input throws before any
			// dialog appears.
			GridEngine ge = GridEngine.CreateFromXml(xr);

			string msg =
				"Do you want to inititialize the grouping control with the definition from " + info + "?\r\n" +
				"Your existing settings will all be replaced.";

			DialogResult result = MessageBox.Show(msg,"Paste Engine Schema",MessageBoxButtons.YesNo);
			if (result == DialogResult.Yes)
			{
				// The whole engine is replaced, then NotifyChanges reports a change of the entire
				// grid.
				designer.grid.Engine = ge;
				designer.NotifyChanges();
			}
		}
		private void verbs_CopyLookAndFeel(object sender, EventArgs e)
		{
			StringWriter sw = new StringWriter();
			XmlTextWriter xtw = new XmlTextWriter(sw);
			designer.grid.WriteXmlLookAndFeel(xtw);

			Clipboard.SetDataObject(sw.ToString());

			xtw.Close();
		}

		private void verbs_PasteLookAndFeel(object sender, EventArgs e)
		{
			IDataObject data = Clipboard.GetDataObject();
			IUIService uiService = (IUIService)designer.GetService(typeof(IUIService));

			if (data.GetDataPresent(DataFormats.Text))
			{
				string text = (string)data.GetData(DataFormats.Text);
				XmlTextReader reader = new XmlTextReader(new StringReader(text));
				reader.XmlResolver = null;
				ApplyLookAndFeel(reader,"the clipboard","Look and Feel " + designer.grid.ID);
			}
			else
			{
				string message = "No clipboard data found";

				if (uiService != null)
				{
					uiService.ShowError(message);
				}
			}
		}

		private void verbs_SaveLookAndFeel(object sender, EventArgs e)
		{
			FileDialog fd = new SaveFileDialog();
			fd.AddExtension = true;
			fd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*";
			if (fd.ShowDialog() == DialogResult.OK)
			{
				XmlTextWriter xtw = new XmlTextWriter(fd.FileName,System.Text.Encoding.UTF8);
				designer.grid.WriteXmlLookAndFeel(xtw);
				xtw.Close();
			}
		}

		private void verbs_ChooseLookAndFeel(object sender, EventArgs e)
		{
			FileDialog fd = new OpenFileDialog();
			fd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*";
			if (fd.ShowDialog() == DialogResult.OK)
			{
				XmlTextReader reader = new XmlTextReader(fd.FileName);
				reader.XmlResolver = null;
				ApplyLookAndFeel(reader,Path.GetFileName(fd.FileName),"Look and Feel  (" + Path.GetFileName(fd.FileName)+")");
				reader.Close();
			}
		}

		private void ApplyLookAndFeel(XmlReader xr, string info, string undoDescription)
		{
			// Unlike ApplySchema, the warning comes first and the XML is parsed only after the
			// user agrees.
			DialogResult warning =
				MessageBox.Show(
					"This will affect the look and feel without support for undoing changes. Do you want to continue?", 
					"Lack of undo support warning.", 
					MessageBoxButtons.YesNo);

			if (warning == DialogResult.Yes)
			{
				GridGroupingLookAndFeel gtlf = GridGroupingLookAndFeel.CreateFromXml(xr);
				// The parsed look and feel is applied to the grid directly, outside any undo unit,
				// as the warning states.
				gtlf.ApplyTo(designer.grid);

				designer.NotifyChanges();
			}
        }

    }
}
