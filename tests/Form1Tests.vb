' Form1 as the program shows it, on a temporary share configuration that the WMI stand-in reads.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' The constructor points SMB_CONF at this file, so every stub call in a test reads and
    ''' rewrites it.
    ''' </summary>
    Private ReadOnly conf As String = Path.GetTempFileName()
    ''' <summary>
    ''' This directory exists, so shares with this path get Status OK, while /nicht/vorhanden gives
    ''' Error.
    ''' </summary>
    Private ReadOnly vorhanden As String = Path.GetTempPath().TrimEnd("/"c)
    ''' <summary>
    ''' This is the Archiv section exactly as written, blank line included, so replacing it with
    ''' nothing gives the file expected after that share is deleted.
    ''' </summary>
    Private Const Archiv = "[Archiv]" & vbLf & "   path = /nicht/vorhanden" & vbLf & "   comment = Alt" & vbLf & vbLf
    Private ReadOnly inhalt As String
    Private form As WindowsApplication1.Form1
    ''' <summary>
    ''' It ticks every 100 ms while a modal message box pumps messages, so SchliesseMeldung can
    ''' close boxes that would otherwise block the test.
    ''' </summary>
    Private ReadOnly meldungen As New Timer With {.Interval = 100}
    Private meldung As String

    Public Sub New()
        inhalt = "[global]" & vbLf & "   workgroup = TEST" & vbLf & vbLf &
            "[Projekte]" & vbLf & "   path = " & vorhanden & vbLf & "   comment = Laufend" & vbLf & vbLf & Archiv &
            "[Musik]" & vbLf & "   comment = Lieder" & vbLf & "   path = " & vorhanden & vbLf
        File.WriteAllText(conf, inhalt)
        Environment.SetEnvironmentVariable("SMB_CONF", conf)
        AddHandler meldungen.Tick, AddressOf SchliesseMeldung
        meldungen.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        meldungen.Dispose()
        If form IsNot Nothing Then form.Dispose()
        File.Delete(conf)
    End Sub

    Private Function Zeige() As ListView
        form = New WindowsApplication1.Form1
        form.Show()
        Return CType(form.Controls("ListView1"), ListView)
    End Function

    Private Shared Function Zeilen(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(item) String.Join("|", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Sub Klicke(ByVal list As ListView, ByVal eintrag As String)
        list.ContextMenuStrip.Show(list, New Drawing.Point(5, 5))
        list.ContextMenuStrip.Items(eintrag).PerformClick()
    End Sub

    ' Closes each message box as a user would with OK, and keeps its caption.
    Private Sub SchliesseMeldung(ByVal sender As Object, ByVal e As EventArgs)
        ' Every open form except the one under test counts as a message box, and with several
        ' open, meldung keeps the caption of the last one closed.
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
            meldung = box.Text
            box.Close()
        Next
    End Sub

    <Fact>
    Public Sub ListetDieFreigabenNachNamen()
        ' Rows are expected in name order although the file lists Projekte, Archiv, Musik, and
        ' Musik's comment line comes before its path yet lands in the same column as the others.
        Assert.Equal({"Archiv|/nicht/vorhanden|Alt|Error", "Musik|" & vorhanden & "|Lieder|OK", "Projekte|" & vorhanden & "|Laufend|OK"}, Zeilen(Zeige()))
    End Sub

    <Fact>
    Public Sub OhneFreigabenMeldetUndSchliesst()
        File.WriteAllText(conf, "[global]" & vbLf)
        Zeige()
        Assert.Equal("Information", meldung)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub EntferntDieGewaehlteFreigabe()
        Dim list = Zeige()
        Klicke(list, "EntfernenToolStripMenuItem")
        ' With no row selected, the click must leave the file unchanged.
        Assert.Equal(inhalt, File.ReadAllText(conf))
        list.Items(0).Selected = True
        Klicke(list, "EntfernenToolStripMenuItem")
        ' Delete drops the header and every line up to the next header, blank line included, which
        ' is exactly the Archiv text.
        Assert.Equal(inhalt.Replace(Archiv, ""), File.ReadAllText(conf))
        Assert.Equal({"Musik", "Projekte"}, list.Items.Cast(Of ListViewItem).Select(Function(item) item.Text))
    End Sub

    <Fact>
    Public Sub EntferntAlleFreigabenUndSchliesst()
        Dim list = Zeige()
        Klicke(list, "EntfernenAlleToolStripMenuItem")
        Assert.Equal("Information", meldung)
        ' Only the [global] section survives once every share is deleted.
        Assert.Equal("[global]" & vbLf & "   workgroup = TEST" & vbLf & vbLf, File.ReadAllText(conf))
        Assert.True(form.IsDisposed)
    End Sub

End Class
