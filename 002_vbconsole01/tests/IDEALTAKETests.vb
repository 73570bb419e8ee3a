''' <summary>Builds the window as Main does, on the rows of tests/rows.sql in the local MariaDB.</summary>
Public Class IDEALTAKETests
    Const Connection As String = "Server=127.0.0.1;Database=TEST03_SERVER;User ID=IDEALTAKE;Password=test-only;Pooling=false"

    Private Shared Function LabelText(setting As String) As String
        ' Set before the form is built, because the label's text is read straight after
        ' construction.
        Environment.SetEnvironmentVariable("IDEALTAKE_CONNECTION", setting)
        Using form As New vb_console01.IDEALTAKE()
            ' Single fails the test if the form holds no label or more than one.
            Return form.Controls.OfType(Of Label)().Single().Text
        End Using
    End Function

    <Fact>
    Public Sub ListsEveryChronoWithALineBreakAfterEach15th()
        ' Each value is followed by a comma, and a line break comes after the 15th and the 30th,
        ' so 31 rows give three lines.
        Assert.Equal("1,2,3,4,5,6,7,8,9,10,11,12,13,14,15," & vbCrLf & "16,17,18,19,20,21,22,23,24,25,26,27,28,29,30," & vbCrLf & "31,",
                     LabelText(Connection))
    End Sub

    <Fact>
    Public Sub ShowsTheErrorOnAWrongPassword()
        ' Swapping the password makes the login fail, so the label should show the error text
        ' instead of values.
        Dim text As String = LabelText(Connection.Replace("test-only", "wrong"))
        Assert.StartsWith("Error: ", text)
        Assert.Contains("MySqlException", text)
    End Sub
End Class
