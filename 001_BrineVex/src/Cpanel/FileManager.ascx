<%@ Control Language="C#" AutoEventWireup="false" Inherits="Cpanel.FileManager" %>
<asp:ImageButton id="btnGoUp" ImageUrl="images/folder.jpg" AlternateText="Up" runat="server" />
<asp:ImageButton id="btnDelete" ImageUrl="images/fileunknown.jpg" AlternateText="Delete" runat="server" />
<asp:Label id="lblCounter" runat="server" /> <asp:Label id="lblError" ForeColor="Red" runat="server" />
<asp:DataGrid id="dgFile" AutoGenerateColumns="False" AllowSorting="True" runat="server"><Columns>
<asp:TemplateColumn><ItemTemplate><asp:CheckBox id="chkChecked" runat="server" /><asp:Image id="imgType" runat="server" /></ItemTemplate></asp:TemplateColumn>
<asp:TemplateColumn HeaderText="FileName" SortExpression="filename">
<ItemTemplate><asp:LinkButton id="lnkName" CommandName="ItemClicked" Text='<%# DataBinder.Eval(Container.DataItem, "filename") %>' runat="server" /><asp:PlaceHolder id="plhImgEdit" runat="server" /></ItemTemplate>
<EditItemTemplate><asp:TextBox id="txtEditName" Text='<%# DataBinder.Eval(Container.DataItem, "filename") %>' runat="server" /></EditItemTemplate></asp:TemplateColumn>
<asp:BoundColumn DataField="size" HeaderText="Size(KB)" SortExpression="size" />
<asp:BoundColumn DataField="modified" HeaderText="Modified" SortExpression="modified" />
<asp:EditCommandColumn EditText="Rename" UpdateText="Save" CancelText="Cancel" />
</Columns></asp:DataGrid>
New folder <asp:TextBox id="txtNewDirectory" runat="server" /><asp:ImageButton id="Imagebutton1" ImageUrl="images/folder.jpg" AlternateText="Make folder" runat="server" /><br>
<input type="file" id="file1" runat="server" /> <input type="file" id="file2" runat="server" /> <input type="file" id="file3" runat="server" />
<asp:Button id="btnUpload" Text="Upload" runat="server" />
