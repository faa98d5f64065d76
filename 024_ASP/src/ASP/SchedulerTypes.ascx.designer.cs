namespace ASP {
    
    
    /// <summary>
    /// SchedulerTypes
    /// </summary>
    public class usercontrols_toolbars_schedulertypes_ascx : global::SchedulerTypes {
        
        
        private static bool @__initialized;
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public usercontrols_toolbars_schedulertypes_ascx() {
            this.AppRelativeVirtualPath = "~/UserControls/Toolbars/SchedulerTypes.ascx";
            if ((global::ASP.usercontrols_toolbars_schedulertypes_ascx.@__initialized == false)) {
                global::ASP.usercontrols_toolbars_schedulertypes_ascx.@__initialized = true;
            }
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__BuildControl__control3()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem();
            @__ctrl.AppearanceMode = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode.Text_ImageLeft;
            @__ctrl.Text = "Day";
            @__ctrl.TextPosition = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.TextPosition.Left;
            @__ctrl.ToolTip = "Day";
            @__ctrl.ImagePath = "~/Images/Toolbar/Images/cal-day.gif";
            @__ctrl.Look = "lookcommon";
            @__ctrl.TextWrap = false;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__BuildControl__control4()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem();
            @__ctrl.AppearanceMode = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode.Text_ImageLeft;
            @__ctrl.Text = "Week";
            @__ctrl.TextPosition = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.TextPosition.Left;
            @__ctrl.ToolTip = "Week";
            @__ctrl.ImagePath = "~/Images/Toolbar/Images/cal-week.gif";
            @__ctrl.Look = "lookcommon";
            @__ctrl.TextWrap = false;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__BuildControl__control5()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem();
            @__ctrl.AppearanceMode = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.AppearanceMode.Text_ImageLeft;
            @__ctrl.Text = "Month";
            @__ctrl.TextPosition = global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.TextPosition.Left;
            @__ctrl.ToolTip = "Month";
            @__ctrl.ImagePath = "~/Images/Toolbar/Images/cal-month.gif";
            @__ctrl.Look = "lookcommon";
            @__ctrl.TextWrap = false;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemCollection @__ctrl) {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control3();
            @__ctrl.Add(@__ctrl1);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control4();
            @__ctrl.Add(@__ctrl2);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control5();
            @__ctrl.Add(@__ctrl3);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control7()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Active_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control8()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Pushed_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control9()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Def_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control10()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Hover_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__BuildControllookcommon()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook();
            this.lookcommon = @__ctrl;
            @__ctrl.ID = "lookcommon";
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control7();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control8();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control9();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control10();
            @__ctrl.StateDataHover = @__ctrl4;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control11()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "empty";
            @__ctrl.ImageCSSClass = "empty";
            @__ctrl.ItemCSSClass = "empty";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control12()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "empty";
            @__ctrl.ImageCSSClass = "empty";
            @__ctrl.ItemCSSClass = "empty";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control13()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "empty";
            @__ctrl.ImageCSSClass = "empty";
            @__ctrl.ItemCSSClass = "empty";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control14()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "empty";
            @__ctrl.ImageCSSClass = "empty";
            @__ctrl.ItemCSSClass = "empty";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__BuildControltb1svlookempty()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook();
            this.tb1svlookempty = @__ctrl;
            @__ctrl.ID = "tb1svlookempty";
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control11();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control12();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control13();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control14();
            @__ctrl.StateDataHover = @__ctrl4;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control15()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightActive_ItemCSS";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control16()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightActive_ItemCSS";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control17()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightDef_ItemCSS";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control18()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightHover_ItemCSS";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__BuildControltb1svRightImagelook()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook();
            this.tb1svRightImagelook = @__ctrl;
            @__ctrl.ID = "tb1svRightImagelook";
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control15();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control16();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control17();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control18();
            @__ctrl.StateDataHover = @__ctrl4;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control19()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Temp_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control20()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Temp_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control21()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Temp_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control22()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Temp_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__BuildControltb1svTemplook()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook();
            this.tb1svTemplook = @__ctrl;
            @__ctrl.ID = "tb1svTemplook";
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control19();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control20();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control21();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control22();
            @__ctrl.StateDataHover = @__ctrl4;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control23()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Def_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control24()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Def_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control25()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Def_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__BuildControl__control26()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet();
            @__ctrl.ImageContainerCSSClass = "Def_ImgCont";
            @__ctrl.ImageCSSClass = "Def_Img";
            @__ctrl.ItemCSSClass = "Def_ItemCSS";
            @__ctrl.TextCellCSSClass = "Def_TextCell";
            @__ctrl.TextCSSClass = "Def_TextCont";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__BuildControlDisabled()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook();
            this.Disabled = @__ctrl;
            @__ctrl.ID = "Disabled";
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control23();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control24();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control25();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCSSSet @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control26();
            @__ctrl.StateDataHover = @__ctrl4;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control6(global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.ToolBarItemLookCollection @__ctrl) {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl1;
            @__ctrl1 = this.@__BuildControllookcommon();
            @__ctrl.Add(@__ctrl1);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl2;
            @__ctrl2 = this.@__BuildControltb1svlookempty();
            @__ctrl.Add(@__ctrl2);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl3;
            @__ctrl3 = this.@__BuildControltb1svRightImagelook();
            @__ctrl.Add(@__ctrl3);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl4;
            @__ctrl4 = this.@__BuildControltb1svTemplook();
            @__ctrl.Add(@__ctrl4);
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLook @__ctrl5;
            @__ctrl5 = this.@__BuildControlDisabled();
            @__ctrl.Add(@__ctrl5);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetActive @__BuildControl__control28()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetActive @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetActive();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightActive_ItemCSS";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetPushed @__BuildControl__control29()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetPushed @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetPushed();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightActive_ItemCSS";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetDefault @__BuildControl__control30()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetDefault @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetDefault();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightDef_ItemCSS";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetHover @__BuildControl__control31()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetHover @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetHover();
            @__ctrl.ImageContainerCSSClass = "Right_Img";
            @__ctrl.ImageCSSClass = "Right_Img";
            @__ctrl.ItemCSSClass = "RightHover_ItemCSS";
            @__ctrl.TextCellCSSClass = "empty";
            @__ctrl.TextCSSClass = "empty";
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control27(global::Syncfusion.Web.UI.WebControls.Tools.ToolBarItemLookDefault @__ctrl) {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetActive @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control28();
            @__ctrl.StateDataActive = @__ctrl1;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetPushed @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control29();
            @__ctrl.StateDataPushed = @__ctrl2;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetDefault @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control30();
            @__ctrl.StateDataDefault = @__ctrl3;
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBarControl.DefaultToolBarItemLookCSSSetHover @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control31();
            @__ctrl.StateDataHover = @__ctrl4;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::Syncfusion.Web.UI.WebControls.Tools.ToolBar @__BuildControltbSchedulerType()  {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBar @__ctrl;
            @__ctrl = new global::Syncfusion.Web.UI.WebControls.Tools.ToolBar();
            this.tbSchedulerType = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "tbSchedulerType";
            @__ctrl.CustomCSS = "../../Style/Office2003BlueToolBar.css";
            @__ctrl.Locked = true;
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(190D, global::System.Web.UI.WebControls.UnitType.Pixel);
            this.@__BuildControl__control2(@__ctrl.Items);
            this.@__BuildControl__control6(@__ctrl.ItemLooks);
            this.@__BuildControl__control27(@__ctrl.DefaultItemLook);
            @__ctrl.Click += new global::Syncfusion.Web.UI.WebControls.Tools.ToolBar.ClickEventHandler(this.tbSchedulerType_Click);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.usercontrols_toolbars_schedulertypes_ascx @__ctrl) {
            global::Syncfusion.Web.UI.WebControls.Tools.ToolBar @__ctrl1;
            @__ctrl1 = this.@__BuildControltbSchedulerType();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.@__BuildControlTree(this);
        }
    }
}
