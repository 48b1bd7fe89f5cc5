''' <summary>
''' Shows the data sheet of its DataSet1 when it loads: the header fields of DataTable2 above the
''' rows of DataTable1, whose columns take the item, setting and unit headings.
''' </summary>
Public Class ReportDisp
    Inherits Form

    Public DataSet1 As New DataSet1
    Private ReadOnly Heading As New Label With {.Dock = DockStyle.Top, .Height = 96}
    Private ReadOnly Sheet As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        ClientSize = New Size(520, 640)
        Controls.Add(Sheet)
        Controls.Add(Heading)
    End Sub

    Private Sub ReportDisp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Sheet.DataSource = DataSet1.DataTable1
        If DataSet1.DataTable2.Rows.Count > 0 Then
            Dim h As DataSet1.DataTable2Row = DataSet1.DataTable2(0)
            Heading.Text = h.Title & vbCrLf & h.Header & vbCrLf & h.Address & "  " & h.Tel & vbCrLf & h.SoName & "  " & h.Day
            Sheet.Columns("ParaName").HeaderText = h.Koumoku
            Sheet.Columns("ParaSet").HeaderText = h.SetData
            Sheet.Columns("Tani").HeaderText = h.TaniT
        End If
    End Sub
End Class
