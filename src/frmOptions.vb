''' <summary>
''' Edits the operator, user and password of the cDetaxeConfig passed to the constructor. The
''' operator combo is bound to lstOperator, and ShowDialog fills the fields from the config before
''' showing the form. The OK click writes the fields back into that same config object. Changing the
''' operator shows the gbEFS group only for EuroFreeShopping.
''' </summary>
Friend Class frmOptions

    Dim cfg As cDetaxeConfig

    Public Sub New(ByVal cfg As cDetaxeConfig)

        InitializeComponent()

        Me.cbDetaxeOperator.DisplayMember = "Value"
        Me.cbDetaxeOperator.ValueMember = "Key"
        ' DisplayMember and ValueMember are set before DataSource, so the combo lists the operator
        ' names while SelectedValue is the detaxeOperator key.
        Me.cbDetaxeOperator.DataSource = New BindingSource(lstOperator, Nothing)

        Me.cfg = cfg
    End Sub

    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        ' If this changes the selected index, SelectedIndexChanged runs and updates gbEFS
        ' visibility to match the saved operator.
        Me.cbDetaxeOperator.SelectedValue = cfg.operateur
        Me.tbUser.Text = cfg.user
        Me.tbPassword.Text = cfg.password

        Return MyBase.ShowDialog()
    End Function

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        cfg.operateur = CType(Me.cbDetaxeOperator.SelectedValue, detaxeOperator)
        cfg.user = Me.tbUser.Text
        cfg.password = Me.tbPassword.Text
    End Sub

    Private Sub cbDetaxeOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDetaxeOperator.SelectedIndexChanged
        Dim op As defs.detaxeOperator = CType(Me.cbDetaxeOperator.SelectedValue, defs.detaxeOperator)
        Select Case op
            Case defs.detaxeOperator.EuroFreeShopping
                Me.gbEFS.Visible = True
            Case defs.detaxeOperator.GlobalBlue
                Me.gbEFS.Visible = False
        End Select
    End Sub
End Class
