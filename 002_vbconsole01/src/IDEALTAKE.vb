' Fills a window's label with every chrono value from the enregistrements table, comma-separated,
' or with the MySQL error text, closing the connection either way.
Imports MySql.Data.MySqlClient

Public Class IDEALTAKE
    Inherits Form
 
    Sub New()
        Me.Text = "IDEALTAKE"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.CenterToScreen()

        ' Label creation
        Dim lbl As New Label()
        lbl.Text = "- - -"
        lbl.Location = New Point(5, 35)
        lbl.Size = New Size(350, 295)
        Controls.Add(lbl)
      
        ' StatusBar creation
        Dim status As New StatusBar()
        status.Parent = Me
        status.Text = "Prêt"

        'Connection
        Dim str As String = If(Environment.GetEnvironmentVariable("IDEALTAKE_CONNECTION"), "Server=192.168.1.51;Database=TEST03_SERVER;User ID=app_user;Password=<PASSWORD>;Pooling=false")
        Dim connection As MySqlConnection = New MySqlConnection(str)
       
        ' Clears the placeholder so values append from empty.
        lbl.Text = ""
        Try
            connection.Open()

            'Query Select
            Dim dbcmd As New MySqlCommand("SELECT chrono From  enregistrements;", connection)
            Dim reader As MySqlDataReader = dbcmd.ExecuteReader()

            'Lecture tanque il existe un enregistrement
            Dim compteur As Integer = 0
            While reader.Read()
                lbl.Text = lbl.Text & reader.GetString(0) & ","
                compteur = compteur + 1
                ' After every 15th value the counter resets, so the 16th value starts a new line.
                If compteur = 15 Then
                    lbl.Text = lbl.Text & vbCrLf
                    compteur = 0
                End If

            End While
            reader.Close()

        Catch ex As MySqlException
            ' Appended after any values read before the failure.
            lbl.Text = lbl.Text & "Error: " & ex.ToString() & vbCrLf

        Finally
            'Close connection
            connection.Close()
        End Try
    End Sub

    Public Shared Sub Main()
        ' Runs the message loop until the window closes.
        Application.Run(New IDEALTAKE())
    End Sub
End Class
