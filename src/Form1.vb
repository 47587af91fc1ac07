' Looks up the clients linked to a typed policy number and shows them in a read-only grid, with a
' status label below it. On load the form builds its grid columns by hand. It binds the grid to a
' BindingSource that starts on an empty results table, and opens a repository on an Access file in
' the application folder. Each search validates the text, asks the repository for a result, points
' the BindingSource at the returned table and reports one of three outcomes. Editing the text box
' or any database error puts a fresh empty table in place, so earlier rows do not stay on screen.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms

Public Class Form1
    ''' <summary>
    ''' Its DataSource is replaced with a new table each time rather than emptied; ClearResults
    ''' checks it for Nothing in case TextChanged fires before Load creates it.
    ''' </summary>
    Private bs As BindingSource
    Private repository As PolicyRepository
    Private ReadOnly lblStatus As New Label()

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Creating the container when the designer made none lets the BindingSource below be
        ' disposed together with the form.
        If components Is Nothing Then
            components = New System.ComponentModel.Container()
        End If

        ' BindingSource sits between the form and the grid. The query fills a
        ' DataTable first, then this component owns the data shown in the grid.
        bs = New BindingSource(components)
        bs.DataSource = PolicyQueries.CreateResultsTable()
        ' Built from the application's base directory rather than the current directory, so the
        ' file is found wherever the program is started from.
        repository = New PolicyRepository(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "PolicyValidation.mdb"))

        ' With generation off, only the seven columns added below appear, in this order; any other
        ' fields in the bound table stay hidden.
        DataGridView1.AutoGenerateColumns = False
        DataGridView1.Columns.Clear()
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = True
        DataGridView1.RowHeadersVisible = False
        DataGridView1.MultiSelect = False
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.DefaultCellStyle.NullValue = String.Empty

        ' The display headings read more naturally than the database field names.
        AddColumn("clientno", "Client No.", 70)
        AddColumn("title", "Title", 45)
        AddColumn("fname", "First Name", 95)
        AddColumn("surname", "Surname", 105)
        AddColumn("policyno", "Policy No.", 75)
        AddColumn("policyname", "Policy Name", 200)
        AddColumn("premium", "Premium (R)", 90)

        ' Lookup by "premium" works because AddColumn sets Name to the field. The en-ZA provider
        ' fixes the separators regardless of the user's regional settings.
        DataGridView1.Columns("premium").DefaultCellStyle.Format = "N2"
        DataGridView1.Columns("premium").DefaultCellStyle.FormatProvider = CultureInfo.GetCultureInfo("en-ZA")
        DataGridView1.Columns("premium").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.DataSource = bs
        DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        lblStatus.Location = New Point(23, 353)
        lblStatus.Size = New Size(793, 30)
        lblStatus.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblStatus.Text = "Enter a policy number to list its clients."
        Controls.Add(lblStatus)

        ' Taking the design size as the minimum lets the anchored grid and label grow but not
        ' shrink below their layout.
        MinimumSize = Size
        txtPolicyNo.TabIndex = 0
        btnListClients.TabIndex = 1
        DataGridView1.TabIndex = 2
        txtPolicyNo.MaxLength = 32
        ' Pressing Enter in the text box runs the search.
        AcceptButton = btnListClients
        ActiveControl = txtPolicyNo
    End Sub

    ''' <summary>
    ''' Under Fill mode the weight is a relative share, so Policy Name at 200 gets about 4.4 times
    ''' the width of Title at 45.
    ''' </summary>
    Private Sub AddColumn(ByVal field As String, ByVal header As String, ByVal weight As Single)
        Dim column As New DataGridViewTextBoxColumn()

        ' DataPropertyName connects this visible column to the dataset field.
        ' HeaderText only changes the label shown to the user.
        column.Name = field
        column.DataPropertyName = field
        column.HeaderText = header
        column.FillWeight = weight
        column.MinimumWidth = 45
        DataGridView1.Columns.Add(column)
    End Sub

    Private Sub btnListClients_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnListClients.Click
        ' Clearing first means a rejected number or a failed query leaves an empty grid.
        ClearResults()

        Dim policyNumber As Integer
        If Not PolicyQueries.TryParsePolicyNumber(txtPolicyNo.Text, policyNumber) Then
            lblStatus.Text = "Enter a positive whole policy number."
            MessageBox.Show(Me, "Enter a positive whole policy number, for example 20001.", "Check policy number", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPolicyNo.Focus()
            txtPolicyNo.SelectAll()
            Exit Sub
        End If

        ' The Finally block restores the button and cursor whether the query returns or throws.
        btnListClients.Enabled = False
        Me.UseWaitCursor = True
        lblStatus.Text = "Searching..."

        Try
            Dim result As PolicySearchResult = repository.FindClients(policyNumber)
            bs.DataSource = result.Clients

            ' An unknown policy and a policy without clients both give zero rows; PolicyExists
            ' tells them apart.
            If Not result.PolicyExists Then
                lblStatus.Text = "Policy " & policyNumber.ToString() & " was not found."
            ElseIf result.Clients.Rows.Count = 0 Then
                lblStatus.Text = "Policy " & policyNumber.ToString() & " exists, but has no associated clients."
            Else
                Dim count As Integer = result.Clients.Rows.Count
                ' For example, 1 gives "1 client found for policy 20001." and 3 gives "3 clients
                ' found for policy 20001.".
                lblStatus.Text = count.ToString() & If(count = 1, " client", " clients") & " found for policy " & policyNumber.ToString() & "."
                DataGridView1.ClearSelection()
            End If
        Catch ex As FileNotFoundException
            ' This handler sits ahead of the IOException one because FileNotFoundException derives
            ' from it and would otherwise be unreachable.
            ShowDatabaseError("The supplied database is missing. Restore Database\PolicyValidation.mdb beside the application, or rebuild the solution to copy it again.")
        Catch ex As InvalidOperationException
            ' The exception's own message is shown unchanged.
            ShowDatabaseError(ex.Message)
        Catch ex As OleDb.OleDbException
            ShowDatabaseError("The database could not be read. Check that PolicyValidation.mdb is a valid Access database and is not exclusively locked by another program.")
        Catch ex As UnauthorizedAccessException
            ShowDatabaseError("The database cannot be accessed. Check that your Windows account has permission to read PolicyValidation.mdb.")
        Catch ex As IOException
            ShowDatabaseError("The database file could not be read. Check that it is available and try again.")
        Finally
            Me.UseWaitCursor = False
            btnListClients.Enabled = True
        End Try
    End Sub

    Private Sub ClearResults()
        If bs IsNot Nothing Then
            bs.DataSource = PolicyQueries.CreateResultsTable()
        End If
    End Sub

    Private Sub ShowDatabaseError(ByVal message As String)
        ClearResults()
        lblStatus.Text = "The search could not be completed."
        MessageBox.Show(Me, message, "Policy lookup", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Any edit makes the shown results stale, so they are dropped and the prompt restored.
    ''' </summary>
    Private Sub txtPolicyNo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPolicyNo.TextChanged
        ClearResults()
        lblStatus.Text = "Enter a policy number to list its clients."
    End Sub

End Class
