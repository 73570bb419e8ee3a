/*
 * Tests the IDEALTAKE form by setting a connection string in an environment variable, building the
 * form and reading its only label's text. One test checks the full number list with its line
 * breaks; the other checks the error text shown on a bad login.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Xunit;

/// <summary>Builds the window as Main does, on the rows of tests/rows.sql in the local MariaDB.</summary>
public class IDEALTAKETests {
    const string Connection = "Server=127.0.0.1;Database=TEST03_SERVER;User ID=IDEALTAKE;Password=test-only;Pooling=false";

    static string LabelText(string connection) {
        Environment.SetEnvironmentVariable("IDEALTAKE_CONNECTION", connection);
        // Single throws if the form holds no Label or more than one, failing the test.
        using (var form = new IDEALTAKE()) return form.Controls.OfType<Label>().Single().Text;
    }

    [Fact]
    public void ListsEveryChronoWithALineBreakAfterEach15th() {
        Assert.Equal("1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,\r\n16,17,18,19,20,21,22,23,24,25,26,27,28,29,30,\r\n31,",
            LabelText(Connection));
    }

    [Fact]
    public void ShowsTheErrorOnAWrongPassword() {
        // Only the password changes, so a failure here comes from authentication.
        var text = LabelText(Connection.Replace("test-only", "wrong"));
        Assert.StartsWith("Error: ", text);
        Assert.Contains("MySqlException", text);
    }
}
