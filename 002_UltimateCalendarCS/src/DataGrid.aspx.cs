/*
 * Shows customer rows from an XML file beside the page in an editable grid, and acts out edit,
 * cancel, update and delete without ever writing data back. Page_Load binds the grid only on the
 * first request. Each command handler first sets EditItemIndex or the status text, then calls
 * LoadCustomers, which rereads the file and rebinds so the grid redraws in its new mode. Update
 * and Delete only describe the change in lblStatus.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Web;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Xml;

namespace UltimateCalendarCS
{
	/// <summary>
	///		Summary description for DataGrid.
	/// </summary>
	public class DataGrid : System.Web.UI.Page
	{
		protected System.Web.UI.WebControls.DataGrid DataGrid1;
		protected System.Web.UI.WebControls.Label lblStatus;
	
		private void Page_Load(object sender, System.EventArgs e)
		{
			if (!Page.IsPostBack)
			{
				LoadCustomers();
			}
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		Required method for Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void LoadCustomers()
		{
			DataSet XmlDS = new DataSet();
			
			string XmlFileName = Page.MapPath("DataGrid.aspx");
			// Swaps the page's file name for the data file's: the last 13 characters, the length
			// of "DataGrid.aspx", are cut and "DataGrid.xml" is appended, so the XML must sit in
			// the same folder as the page.
			XmlFileName = XmlFileName.Substring(0, XmlFileName.Length - "DataGrid.aspx".Length) + "DataGrid.xml";
			
			XmlTextReader reader = new XmlTextReader(XmlFileName);
			// With no resolver the reader does not fetch external resources, such as DTDs, that
			// the XML refers to.
			reader.XmlResolver = null;
			try
			{
				// The finally block closes the reader whether or not ReadXml throws, and an
				// exception still reaches the caller.
				XmlDS.ReadXml(reader);
			}
			finally
			{
				reader.Close();
			}
			// Tables["Customer"] is null if the file yields no table of that name.
			DataGrid1.DataSource = XmlDS.Tables["Customer"];
			DataGrid1.DataBind();
		}

		public void DataGrid1_Edit(Object sender, DataGridCommandEventArgs e)
		{
			// Setting EditItemIndex alone does not redraw the grid, so the rebind that follows
			// renders the clicked row with its edit controls.
			DataGrid1.EditItemIndex = e.Item.ItemIndex;
			LoadCustomers();
		}

		public void DataGrid1_Cancel(Object sender, DataGridCommandEventArgs e)
		{
			// An index of -1 leaves no row in edit mode.
			DataGrid1.EditItemIndex = -1;
			LoadCustomers();
		}

		public void DataGrid1_Update(Object sender, DataGridCommandEventArgs e)
		{
			// These controls exist only in a row being edited, which Update is raised from;
			// FindControl returns null for a missing ID, and the cast then throws.
			string FirstName = ((TextBox)e.Item.FindControl("txtFirstName")).Text;
			string LastName = ((TextBox)e.Item.FindControl("txtLastName")).Text;
			string BirthDate = ((Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker)e.Item.FindControl("UltimateDatePicker1")).DatePickerTextBox.Text;

			DataGrid1.EditItemIndex = -1;
			// The values are HTML-encoded because the label's text is written into the page as
			// markup.
			lblStatus.Text = "Item would be updated to \"" + HttpUtility.HtmlEncode(FirstName + " " + LastName + " " + BirthDate) + "\" if the data source wasn't read-only.";
			LoadCustomers();
		}

		public void DataGrid1_Delete(Object sender, DataGridCommandEventArgs e)
		{
			// A row in edit mode holds its text boxes and date picker in place of the labels.
			bool editing = e.Item.ItemType == ListItemType.EditItem;
			// Delete can be raised from a row in either mode, so each value is read from whichever
			// control the row holds.
			string FirstName = editing ? ((TextBox)e.Item.FindControl("txtFirstName")).Text : ((Label)e.Item.FindControl("lblFirstName")).Text;
			string LastName = editing ? ((TextBox)e.Item.FindControl("txtLastName")).Text : ((Label)e.Item.FindControl("lblLastName")).Text;
			string BirthDate = editing ? ((Karamasoft.WebControls.UltimateCalendar.UltimateDatePicker)e.Item.FindControl("UltimateDatePicker1")).DatePickerTextBox.Text : ((Label)e.Item.FindControl("lblBirthDate")).Text;

			lblStatus.Text = "\"" + HttpUtility.HtmlEncode(FirstName + " " + LastName + " " + BirthDate) + "\"" + " would be deleted if the data source wasn't read-only.";
			LoadCustomers();
		}
	}
}
