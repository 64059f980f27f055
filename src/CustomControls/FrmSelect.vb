Namespace Global.CustomControls

    ''' <summary>
    ''' Pick-list dialog of the letter mergers: shows the rows of a DataTable (or the items of a
    ''' list) in a grid whose check column (DTSelected of a table, the items' Selected property)
    ''' the user ticks; the caller keeps the ticked rows after ShowDialog.
    ''' The layout stream is the saved grid layout of the program's grid component; it is kept
    ''' for the caller to close and not read here.
    ''' </summary>
    Public Class FrmSelect
        Inherits System.Windows.Forms.Form

        Private mvarLayout As System.IO.Stream
        Private mvarData As Object
        Private WithEvents grdSelect As System.Windows.Forms.DataGridView
        Private lblPrompt As System.Windows.Forms.Label
        Private WithEvents btnOK As System.Windows.Forms.Button

        Public Sub New(ByVal layout As System.IO.Stream, ByVal data As Object, ByVal prompt As String, ByVal caption As String)
            mvarLayout = layout
            mvarData = data

            Me.Text = caption
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Size = New System.Drawing.Size(600, 400)

            lblPrompt = New System.Windows.Forms.Label
            lblPrompt.Text = prompt
            lblPrompt.Dock = System.Windows.Forms.DockStyle.Top
            lblPrompt.Height = 24

            grdSelect = New System.Windows.Forms.DataGridView
            grdSelect.Dock = System.Windows.Forms.DockStyle.Fill
            grdSelect.AllowUserToAddRows = False
            grdSelect.AllowUserToDeleteRows = False
            grdSelect.DataSource = data

            btnOK = New System.Windows.Forms.Button
            btnOK.Text = "OK"
            btnOK.Dock = System.Windows.Forms.DockStyle.Bottom
            btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.AcceptButton = btnOK

            Me.Controls.Add(grdSelect)
            Me.Controls.Add(lblPrompt)
            Me.Controls.Add(btnOK)
        End Sub

        ''' <summary>
        ''' Only the check column can be edited.
        ''' </summary>
        Private Sub grdSelect_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles grdSelect.DataBindingComplete
            For Each col As System.Windows.Forms.DataGridViewColumn In grdSelect.Columns
                col.ReadOnly = Not (String.Compare(col.DataPropertyName, "DTSelected", True) = 0 OrElse String.Compare(col.DataPropertyName, "Selected", True) = 0)
            Next
        End Sub

        ''' <summary>
        ''' Ends the edit of the current cell so the last tick reaches the data.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
            grdSelect.EndEdit()
            Me.BindingContext(mvarData).EndCurrentEdit()
        End Sub
    End Class

End Namespace
