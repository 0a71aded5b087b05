' Stands in for Windows' WMI service (System.Management), which Mono does not provide.
' root\cimv2's Win32_Share is served from the shares of a Samba-style configuration file:
' the one that the environment variable SMB_CONF names, else /etc/samba/smb.conf.
' Each [section] but [global] is one share.

Namespace System.Management

    Public Class ObjectQuery
        Friend ReadOnly QueryString As String

        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    Public Class ManagementScope
        Private ReadOnly path As String

        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub

        Public Sub Connect()
            ' Only root\cimv2 is accepted here, and any other path throws
            ' InvalidOperationException, where System.Management raises a ManagementException.
            If Not String.Equals(path, "root\cimv2", StringComparison.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("Ungültiger Namespace: " & path)
            End If
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Inherits ComponentModel.Component
        Private ReadOnly scope As ManagementScope
        Private ReadOnly query As ObjectQuery

        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            Me.scope = scope
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            scope.Connect()
            ' Only the bare query select * from Win32_Share passes, while System.Management
            ' accepts any WQL query.
            If Not Regex.IsMatch(query.QueryString, "^\s*select\s+\*\s+from\s+Win32_Share\s*$", RegexOptions.IgnoreCase) Then
                Throw New InvalidOperationException("Ungültige Klasse: " & query.QueryString)
            End If
            Dim shares As New ManagementObjectCollection
            Dim share As ManagementObject = Nothing
            For Each line In SmbConf.Lines()
                Dim section = SmbConf.SectionName(line)
                Dim setting = Regex.Match(line, "^\s*(path|comment)\s*=\s*(.*?)\s*$", RegexOptions.IgnoreCase)
                If section IsNot Nothing Then
                    share = If(String.Equals(section, "global", StringComparison.OrdinalIgnoreCase), Nothing, New ManagementObject(section))
                    If share IsNot Nothing Then shares.Add(share)
                ElseIf share IsNot Nothing AndAlso setting.Success Then
                    share(If(setting.Groups(1).Value.ToLower() = "path", "Path", "Description")) = setting.Groups(2).Value
                End If
            Next
            For Each share In shares
                share("Status") = If(Directory.Exists(share("Path")), "OK", "Error")
            Next
            Return shares
        End Function
    End Class

    ' The file holds no handles, so Dispose has nothing to release.
    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Inherits ComponentModel.Component
        Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal name As String)
            properties("Name") = name
            properties("Path") = ""
            properties("Description") = ""
        End Sub

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                ' An unknown property name throws KeyNotFoundException here, where
                ' System.Management throws a ManagementException.
                Return properties(propertyName)
            End Get
            Friend Set(ByVal value As Object)
                properties(propertyName) = value
            End Set
        End Property

        ' Win32_Share.Delete: takes the share's section out of the file and leaves the rest as it was.
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            ' Any method but Delete throws and args is ignored, while System.Management can invoke
            ' any method the class defines.
            If methodName <> "Delete" Then Throw New InvalidOperationException("Ungültige Methode: " & methodName)
            Dim kept As New Text.StringBuilder
            Dim inShare = False
            For Each line In SmbConf.Lines()
                Dim section = SmbConf.SectionName(line)
                If section IsNot Nothing Then inShare = String.Equals(section, properties("Name"), StringComparison.OrdinalIgnoreCase)
                If Not inShare Then kept.Append(line)
            Next
            File.WriteAllText(SmbConf.Path, kept.ToString())
            Return 0UI
        End Function
    End Class

    Friend Module SmbConf
        Function Path() As String
            Return If(Environment.GetEnvironmentVariable("SMB_CONF"), "/etc/samba/smb.conf")
        End Function

        ' The file's lines, each with its own line end; a missing file has none.
        Function Lines() As String()
            If Not File.Exists(Path()) Then Return New String() {}
            Return Regex.Split(File.ReadAllText(Path()), "(?<=\n)")
        End Function

        Function SectionName(ByVal line As String) As String
            Dim header = Regex.Match(line, "^\s*\[(.*)\]\s*$")
            Return If(header.Success, header.Groups(1).Value, Nothing)
        End Function
    End Module

End Namespace
