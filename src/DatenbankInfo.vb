Imports System.Data.Sql
Imports System.IO

Public Class DatenbankInfo
    ''' <summary>
    ''' Runs on the UI thread, so the form appears only after the network scan and the SqlLocalDb
    ''' process have both finished.
    ''' </summary>
    Private Sub DatenbankInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' SqlDataSourceEnumerator instance to create a list of database sources on the network/local computer instance.
        Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        ' Display the contents by setting the data source.
        DataGridView1.DataSource = instance.GetDataSources()

        ' Create a ProcessStartInfo object to hold the details of the sqllocaldb process
        Dim processInfo = New ProcessStartInfo("SqlLocalDb.exe", "i")
        ' Redirecting the output streams requires UseShellExecute to be False.
        processInfo.UseShellExecute = False
        processInfo.RedirectStandardOutput = True
        processInfo.RedirectStandardError = True

        ' Start the sqllocaldb process and point StandardOutput to a StreamReader
        Using proc = New Process With {.StartInfo = processInfo}
            proc.Start()
            proc.WaitForExit()

            Dim outputReader As StreamReader = proc.StandardOutput
            Dim output = outputReader.ReadToEnd()
            outputReader.Close()

            ' If we have an output, then stdout was successfully redirected
            If output.Length <> 0 Then
                TxtLocalDB.Text = output
            Else
                Dim errorReader As StreamReader = proc.StandardError
                Dim errormessage = errorReader.ReadToEnd()
                errorReader.Close()
                TxtLocalDB.Text = errormessage
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Also refreshes the server grid before querying the named instance.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' SqlDataSourceEnumerator instance to create a list of database sources on the network/local computer instance.
        Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        ' Display the contents by setting the data source.
        DataGridView1.DataSource = instance.GetDataSources()

        ' The instance name is passed as a single quoted argument
        Dim instanzName As String = TxtInstanz.Text.Replace("""", "")
        ' Quotes are stripped first so the name always stays one quoted argument, e.g. My Instance
        ' becomes "My Instance". An empty name is left empty, so the command is the same "i" as at
        ' load.
        If instanzName.Length <> 0 Then instanzName = """" & instanzName & """"

        ' Create a ProcessStartInfo object to hold the details of the sqllocaldb process
        Dim processInfo = New ProcessStartInfo("SqlLocalDb.exe", "i " & instanzName)
        processInfo.UseShellExecute = False
        processInfo.RedirectStandardOutput = True
        processInfo.RedirectStandardError = True

        ' Start the sqllocaldb process and point StandardOutput to a StreamReader
        Using proc = New Process With {.StartInfo = processInfo}
            proc.Start()
            proc.WaitForExit()

            Dim outputReader As StreamReader = proc.StandardOutput
            Dim output = outputReader.ReadToEnd()
            outputReader.Close()

            ' If we have an output, then stdout was successfully redirected
            If output.Length <> 0 Then
                ' Standard error is shown only when standard output is empty; if both have text, the
                ' error text is dropped.
                TxtInstanzInfo.Text = output
            Else
                Dim errorReader As StreamReader = proc.StandardError
                Dim errormessage = errorReader.ReadToEnd()
                errorReader.Close()
                TxtInstanzInfo.Text = errormessage
            End If
        End Using

    End Sub
End Class
