/*
 * Shows a tree menu of server-side reports, cut down to the part the user's role may see, and
 * displays the selected report in a remote ReportViewer. On the first request, after the license
 * and login checks, GetRootCategoryBasedOnPermission picks the root category and the menu is built
 * recursively from ReportManager's tree, skipping hidden items. Selecting a node, or clicking the
 * postback button, sends the node to DisplayReport. DisplayReport checks the path again against
 * the permitted tree before pointing the viewer at it with ReportManager's server address and
 * credentials.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.IO;

using Microsoft.Reporting.WebForms;

using Syncfusion.Web.UI.WebControls.Tools;

using eyeShareUiInfrastructure.State;
using CommonUiInfrastructure.Helpers;

public partial class Pages_Reports : BasePage, System.Web.SessionState.IRequiresSessionState 
{
    protected void Page_Load(object sender, EventArgs e)
    {
        // Check license validity
        ConfigModule config = new ConfigModule();
        // DoInit runs the one-time application start-up first, so the configuration that
        // CheckLicense reads has been loaded; CheckLicense throws when License is set to anything
        // but "true".
        config.DoInit();
        config.CheckLicense();

        // Response.Redirect(url) ends the current response, so nothing below runs for a user with
        // no LoggedInUserState in session.
        if (!IsUserLoggedIn())
        {
            // The user isn't logged in, redirect to the login page
            Response.Redirect("Login.aspx");
        }

        // Event wiring is not kept between requests, so the handler is attached on postbacks too;
        // without it a node click would never reach Menu_NodeSelected.
        ucMenu.Menu.NodeSelected += new Syncfusion.Web.UI.WebControls.Tools.TreeView.TreeViewNodeSelectEventHandler(Menu_NodeSelected);
        
        if (!IsPostBack)
        {
            string root;
            try
            {
                // A role that maps to no category throws, and such a user is sent to Logout.aspx
                // instead of seeing an empty menu.
                root = GetRootCategoryBasedOnPermission();
            }
            catch(Exception )
            {
                Response.Redirect("Logout.aspx", true);
                return;
            }

            // Set the welcome screen
            this.welcomeScreen.Visible = true;
            this.ReportViewer1.Visible = false;

            ReportManager manager = new ReportManager();
            // A null root is what Admin and EventCenter users get, while duty planners get
            // "Duties"; menu items are added only on the first request.
            ReportDetails mainCategory = manager.GetReportTree(true, root);
        
            BuildMenuFromReportDetails(mainCategory);
        }
    }

    /// <summary>
    /// Role is tested before duty permission, so an Admin or EventCenter user gets null even with
    /// planner permission; the exception is how callers learn the user has no permitted category.
    /// </summary>
    private string GetRootCategoryBasedOnPermission()
    {
        BasePage page = this.Page as BasePage;
        LoggedInUserState state = page.loggedInUserState;

        if (state.UserAccountRow.Role == (int)eyeShareEnums.UserRole.Admin ||
            state.UserAccountRow.Role == (int)eyeShareEnums.UserRole.EventCenter)
        {
            return null;
        }
        else if (state.CurrPermissionOnDuty ==  CommonInfrastructure.Enums.PermissionLevel.DutyPlannerAndOrganizer)
        {
            return "Duties";
        }
        else
        {
            throw new Exception("Could not determine user permission or user not authenticated");
        }
    }

    private void Menu_NodeSelected(object sender, TreeViewNodeSelectEventArgs e)
    {
        // Reset clears the previous report's state before the new path and credentials are
        // applied.
        this.ReportViewer1.Reset();
        DisplayReport(e.Node);
    }
    private void DisplayReport(TreeViewNode node)
    {
            // The node may be null when nothing is selected, and its value comes from the client,
            // so the path is checked against the user's tree before anything is shown.
            if (node == null || !IsReportInPermittedTree(node.Value))
            {
                return;
            }

            ReportManager manager = new ReportManager();

            // In remote mode the report is processed on the report server, and the viewer only
            // renders what that server returns.
            this.ReportViewer1.ProcessingMode = ProcessingMode.Remote;
            this.ReportViewer1.ServerReport.ReportServerUrl = new Uri(manager.ReportServerUrl);

            this.ReportViewer1.Visible = true;
            this.welcomeScreen.Visible = false;

            // Set credentials
            this.ReportViewer1.ServerReport.ReportServerCredentials = 
               new ReportServerCredentials(
               manager.ReportServerUser, manager.ReportServerPw,manager.ReportServerDomain);

            // Set path
            this.ReportViewer1.ServerReport.ReportPath = node.Value;

            this.ReportViewer1.ShowReportBody = true;
            // Refresh makes the viewer fetch the report with the path and credentials set just
            // above.
            this.ReportViewer1.ServerReport.Refresh();
    }

    /// <summary>
    /// Rebuilds the permitted tree from the same root the menu uses, so a path outside the user's
    /// category, or a hidden one, returns false, as does a role with no category.
    /// </summary>
    private bool IsReportInPermittedTree(string path)
    {
        string root;
        try
        {
            root = GetRootCategoryBasedOnPermission();
        }
        catch (Exception)
        {
            return false;
        }

        ReportDetails tree = new ReportManager().GetReportTree(true, root);
        return tree != null && ContainsReportPath(tree, path);
    }

    /// <summary>
    /// Depth-first search over visible items only, so a hidden folder hides its whole subtree, as
    /// in the menu. Folders are never matched themselves; only a non-folder Path equal by ordinal
    /// comparison counts, so "/Duties/Weekly" does not match "/duties/weekly".
    /// </summary>
    private static bool ContainsReportPath(ReportDetails item, string path)
    {
        if (item.m_children == null)
        {
            return false;
        }

        foreach (ReportDetails child in item.m_children)
        {
            if (child.Hidden)
            {
                continue;
            }

            if (child.Type == ReportDetails.ReportType.folder)
            {
                if (ContainsReportPath(child, path))
                {
                    return true;
                }
            }
            else if (string.Equals(child.Path, path, StringComparison.Ordinal))
            {
                return true;
            }
        }
        return false;
    }

    /// <summary>
    /// The root item itself gets no node; its visible children become the top-level menu items.
    /// </summary>
    private void BuildMenuFromReportDetails(ReportDetails root)
    {
            //Set childs
            foreach (ReportDetails child in root.m_children)
            {
                TreeViewNode childNode = BuildSubMenuFromReportDetails(child);
                if (childNode != null)
                {
                    ucMenu.Menu.Items.Add(childNode);
                }
            }
    }

    /// <summary>
    /// Returning null for a hidden item makes the caller drop it together with all its children;
    /// Value carries the report path that DisplayReport later checks and loads.
    /// </summary>
    private TreeViewNode BuildSubMenuFromReportDetails(ReportDetails item)
    {
        if (item.Hidden)
        {
            return null;
        }

        TreeViewNode node = new TreeViewNode();
        node.Text = item.Name;

        if (item.Description != null)
            node.ToolTip = item.Description;

        node.Value = item.Path;
        if (item.Type == ReportDetails.ReportType.folder)
        {
            // Not selectable, only categories can have children
            node.Selectable = false;

            // This is a category, it has children
            foreach (ReportDetails child in item.m_children)
            {
                TreeViewNode childNode = BuildSubMenuFromReportDetails(child);
                if (childNode != null)
                {
                    node.Items.Add (childNode);
                }
            }
        }

        return node;
    }
    /// <summary>
    /// Shows the currently selected node again through the same permission check; DisplayReport
    /// returns at once when no node is selected.
    /// </summary>
    protected void reportViewPostBack_Click(object sender, EventArgs e)
    {
        DisplayReport(ucMenu.Menu.SelectedNode);
    }
}
