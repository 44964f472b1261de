<%@ Page AutoEventWireup="false" ValidateRequest="false" Inherits="UltimateCalendarCS.DataGrid" %>
<%@ Register TagPrefix="uc" Namespace="Karamasoft.WebControls.UltimateCalendar" Assembly="UltimateCalendar" %>
<!DOCTYPE html>
<html>
<head><title>Data Grid</title></head>
<body>
    <form id="Form1" runat="server">
        <h3>Data Grid</h3>
        <asp:DataGrid id="DataGrid1" runat="server" AutoGenerateColumns="False" CellPadding="4"
            OnEditCommand="DataGrid1_Edit" OnUpdateCommand="DataGrid1_Update" OnCancelCommand="DataGrid1_Cancel" OnDeleteCommand="DataGrid1_Delete">
            <Columns>
                <asp:TemplateColumn HeaderText="First Name">
                    <ItemTemplate><asp:Label id="lblFirstName" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "FirstName") %>' /></ItemTemplate>
                    <EditItemTemplate><asp:TextBox id="txtFirstName" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "FirstName") %>' /></EditItemTemplate>
                </asp:TemplateColumn>
                <asp:TemplateColumn HeaderText="Last Name">
                    <ItemTemplate><asp:Label id="lblLastName" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "LastName") %>' /></ItemTemplate>
                    <EditItemTemplate><asp:TextBox id="txtLastName" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "LastName") %>' /></EditItemTemplate>
                </asp:TemplateColumn>
                <asp:TemplateColumn HeaderText="Birth Date">
                    <ItemTemplate><asp:Label id="lblBirthDate" runat="server" Text='<%# DataBinder.Eval(Container.DataItem, "BirthDate") %>' /></ItemTemplate>
                    <EditItemTemplate>
                        <uc:UltimateDatePicker id="UltimateDatePicker1" runat="server" CalendarID="UltimateCalendar1" DatePickerTextBox-Text='<%# DataBinder.Eval(Container.DataItem, "BirthDate") %>' />
                        <uc:UltimateCalendar id="UltimateCalendar1" runat="server" BackColor="White" BorderWidth="1px" />
                    </EditItemTemplate>
                </asp:TemplateColumn>
                <asp:EditCommandColumn EditText="Edit" UpdateText="Update" CancelText="Cancel" />
                <asp:ButtonColumn CommandName="Delete" Text="Delete" />
            </Columns>
        </asp:DataGrid>
        <asp:Label id="lblStatus" runat="server" />
    </form>
</body>
</html>
