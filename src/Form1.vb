' Lists the shares that WMI reports in the root\cimv2 namespace in a detail view, and deletes them
' on request. Form1_Load builds the list and keeps each share's ManagementObject in its item's
' Tag. The context menu handlers pass the selected items or all items to Entfernen. Entfernen
' calls Delete on those objects and then reruns Form1_Load to rebuild the list.
Imports System.Management

Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Dim query As ObjectQuery
        Dim scope As ManagementScope
        Dim searcher As ManagementObjectSearcher
        Dim share As ManagementObject
        Dim shares As ManagementObjectCollection

        ' The shares of the last load are released before the list lets go of them.
        For Each item As ListViewItem In ListView1.Items
            CType(item.Tag, ManagementObject).Dispose()
        Next
        ' Clear also removes the columns, so they are added again below on every load.
        ListView1.Clear()

        query = New ObjectQuery("select * from Win32_Share")
        scope = New ManagementScope("root\cimv2")
        scope.Connect()

        ListView1.View = Windows.Forms.View.Details
        ListView1.Columns.Add("Freigabe", 150, HorizontalAlignment.Left)
        ListView1.Columns.Add("Pfad", 250, HorizontalAlignment.Left)
        ListView1.Columns.Add("Beschreibung", 100, HorizontalAlignment.Left)
        ListView1.Columns.Add("Status", 50, HorizontalAlignment.Left)

        searcher = New ManagementObjectSearcher(scope, query)
        shares = searcher.Get()
        For Each share In shares
            ' Subitem order must match column order: Pfad, Beschreibung, Status.
            With ListView1.Items.Add(share("Name"))
                .subitems.add(share("Path"))
                .subitems.add(share("description"))
                .subitems.add(share("Status"))
                ' The Tag keeps the share object for Entfernen and for disposal on the next load.
                .Tag = share
            End With
        Next
        shares.Dispose()
        searcher.Dispose()
        ListView1.Sort()

        ' With no shares, for example after removing all of them, the user is told and the form
        ' closes.
        If ListView1.Items.Count = 0 Then
            MsgBox("Es sind keine Freigaben vorhanden", MsgBoxStyle.Information, "Information")
            Me.Close()
        End If

    End Sub

    Private Sub EntfernenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntfernenToolStripMenuItem.Click
        Entfernen(ListView1.SelectedItems)
    End Sub

    Private Sub EntfernenAlleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntfernenAlleToolStripMenuItem.Click
        Entfernen(ListView1.Items)
    End Sub

    ' Deletes each share through WMI, then lists what is left.
    Private Sub Entfernen(ByVal items As IEnumerable)
        For Each item As ListViewItem In items
            CType(item.Tag, ManagementObject).InvokeMethod("Delete", Nothing)
        Next
        ' Reloading also disposes the deleted shares' objects and may close the form if nothing
        ' remains.
        Form1_Load(Me, EventArgs.Empty)
    End Sub

End Class
