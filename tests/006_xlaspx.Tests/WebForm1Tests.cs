/*
 * Checks that webform1.aspx, served on port 8106, answers with an Excel content type and a table
 * containing Apples.
 */
using Xunit;

public class WebForm1Tests
{
    [Fact]
    public void PageComesAsAnExcelSheet()
    {
        using (var site = new Site(8106, "006_xlaspx/src", "webform1.aspx"))
        {
            string page = site.Get("webform1.aspx");
            Assert.StartsWith("application/vnd.ms-excel", site.Headers["Content-Type"]);
            Assert.Contains("<td>Apples</td>", page);
        }
    }
}
