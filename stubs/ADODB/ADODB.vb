' Stand-in for ADODB and the Jet OLE DB provider, which need COM and can't be had here.
' Connection opens the Access file that its Data Source names; Recordset reads the rows of a
' SELECT * FROM table from it through mdbtools' mdb-json, typed as ADO gives them.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Script.Serialization

Public Class Connection
    Friend DataSource As String

    Public Sub Open(ByVal ConnectionString As String)
        Dim path As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
        path = path.Trim().Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        ' A missing file throws FileNotFoundException in this stub, whereas ADO over Jet raises a
        ' COMException.
        If Not File.Exists(path) Then Throw New FileNotFoundException("Could not find file '" & path & "'.", path)
        DataSource = path
    End Sub

    Public Sub Close()
        DataSource = Nothing
    End Sub
End Class

Public Class Field
    Public Property Value As Object
End Class

Public Class Recordset
    Private ReadOnly rows As New List(Of Dictionary(Of String, Object))
    Private position As Integer

    Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection)
        Dim query As Match = Regex.Match(Source, "^\s*SELECT\s+\*\s+FROM\s+\[?(\w+)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
        ' Any other SQL throws here, unlike ADO, which passes the command text to the provider.
        If Not query.Success Then Throw New NotSupportedException("Only SELECT * FROM a table can be read: " & Source)
        Dim info As New ProcessStartInfo("mdb-json", """" & ActiveConnection.DataSource & """ " & query.Groups(1).Value)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.StandardOutputEncoding = Encoding.UTF8
        Dim output As String
        Using mdbJson As Process = Process.Start(info)
            output = mdbJson.StandardOutput.ReadToEnd()
            mdbJson.WaitForExit()
            If mdbJson.ExitCode <> 0 Then Throw New IOException("mdb-json could not read " & query.Groups(1).Value & " from " & ActiveConnection.DataSource)
        End Using
        Dim json As New JavaScriptSerializer()
        rows.Clear()
        For Each line As String In output.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            rows.Add(New Dictionary(Of String, Object)(json.Deserialize(Of Dictionary(Of String, Object))(line), StringComparer.OrdinalIgnoreCase))
        Next
        position = 0
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return position >= rows.Count
        End Get
    End Property

    Public ReadOnly Property Fields(ByVal Name As String) As Field
        Get
            Return New Field With {.Value = rows(position)(Name)}
        End Get
    End Property

    Public Sub MoveNext()
        position += 1
    End Sub

    Public Sub Close()
        rows.Clear()
    End Sub
End Class
