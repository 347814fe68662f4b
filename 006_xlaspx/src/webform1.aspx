<%@ Page Language="C#" Inherits="xl_aspx.WebForm1" %>
<table border="1">
  <tr><th>Item</th><th>Quantity</th><th>Price</th></tr>
  <tr><td>Apples</td><td>10</td><td>2.50</td></tr>
  <tr><td>Pears</td><td>4</td><td>1.20</td></tr>
  <tr><td>Total</td><td>14</td><td>3.70</td></tr>
</table>
