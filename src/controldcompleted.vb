' Empties the ListDX list box when CmdClear_search is clicked, skipping the clear if it is already
' empty.
Imports System.Windows.Forms

Public Class controldcompleted

    Private Sub CmdClear_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear_search.Click
        If ListDX.Items.Count > 0 Then ListDX.Items.Clear()
    End Sub
End Class
