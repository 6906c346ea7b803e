' Lists users from the shared users table on frmMain.PROSClient and fills detail fields for
' whichever grid row the current cell enters. The user type passed to the constructor picks the
' FCard filter in subLoadUsers and the detail branch in dgvUsers_CellEnter. Each grid row keeps
' its user's RedBr value in Tag, and the handler looks that key up with Rows.Find, so the users
' table must have a primary key. blnFormLoaded keeps the handler idle while the grid is rebuilt.
Imports PROS_Event_Client_demo
Imports PROS_Event_Client_dll

Namespace PROS_Event_Client_demo
Public Class frmUsers
    ''' <summary>
    ''' Holds the row last shown in the detail fields; being Friend, code outside the form can read
    ''' it.
    ''' </summary>
    Friend rowUserSelected As DataRow
    Private blnFormLoaded As Boolean
    Private intUserType As Integer

    Sub New(ByVal UsersType As Integer)
        intUserType = UsersType
        InitializeComponent()

    End Sub

    Private Sub frmUsers_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If intUserType = UserTypes.NormalUser Then gbFunction.Visible = False

        Me.Cursor = Cursors.Default
        subLoadUsers()
    End Sub
    Private Sub subLoadUsers()
        Try
            Dim strFilter As String = ""
            ' Lowered before Rows.Clear and Rows.Add, which can raise CellEnter, so the handler
            ' does not run against a half-filled grid.
            blnFormLoaded = False
            dgvUsers.Rows.Clear()
            ' A type matching neither case leaves strFilter empty, and DataTable.Select with an
            ' empty filter returns every row.
            Select Case intUserType
                Case UserTypes.NormalUser
                    strFilter = "(FCard IN (0, 86))"
                Case UserTypes.FunctionCards
                    strFilter = "(FCard IN (173, 202, 234, 240))"
            End Select
            For Each rowUser As DataRow In frmMain.PROSClient.gdtUsers.Select(strFilter)
                dgvUsers.Rows.Add(rowUser("Name").ToString)
                ' Tag holds RedBr as text, and the handler turns it back into an Integer with CInt
                ' to find the row.
                dgvUsers.Rows(dgvUsers.Rows.Count - 1).Tag = rowUser("RedBr").ToString
            Next
            ' The sort is by name only; each row's Tag moves with it, so later lookups still reach
            ' the right user.
            dgvUsers.Sort(dgvUsers.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

            blnFormLoaded = True
            ' Called directly once the flag is set, so the first row's details show without a
            ' click; with an empty grid it clears the fields instead.
            dgvUsers_CellEnter(Nothing, Nothing)
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " Error in frmUsers/subLoadUsers: " & ex.Message)
            MsgBox("Error in frmUsers/subLoadUsers: " & ex.Message)
        End Try
    End Sub

    Private Sub dgvUsers_CellEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellEnter
        If Not blnFormLoaded Then Exit Sub
        If dgvUsers.Rows.Count = 0 Then
            Select Case intUserType
                Case UserTypes.NormalUser
                    lblDepartmentName.Text = ""
                    picFoto.Image = Nothing
            End Select

            txtName.Clear()
        Else
            rowUserSelected = frmMain.PROSClient.gdtUsers.Rows.Find(CInt(dgvUsers.CurrentRow.Tag))
            txtName.Text = rowUserSelected("Name").ToString

            txtID.Text = rowUserSelected("ID").ToString
            ' An empty or DBNull ID shows as "0" rather than a blank box.
            If txtID.Text.Length = 0 Then txtID.Text = "0"
            txtID1.Text = rowUserSelected("ID1").ToString
            If txtID1.Text.Length = 0 Then txtID1.Text = "0"
            txtID2.Text = rowUserSelected("ID2").ToString
            If txtID2.Text.Length = 0 Then txtID2.Text = "0"
            txtID3.Text = rowUserSelected("ID3").ToString
            If txtID3.Text.Length = 0 Then txtID3.Text = "0"

            lblDateFrom.Text = CDate(rowUserSelected("Start")).ToString
            lblDateTo.Text = CDate(rowUserSelected("Stop")).ToString

            Select Case intUserType
                Case UserTypes.NormalUser
                    Dim rowDep As DataRow = frmMain.PROSClient.gdtDepartments.Rows.Find(CInt(rowUserSelected("Department")))
                    If rowDep Is Nothing Then
                        lblDepartmentName.Text = ""
                    Else
                        lblDepartmentName.Text = rowDep("Name").ToString
                    End If

                    ' The previous user's photo is released once it is replaced.
                    Dim imgOld As Image = picFoto.Image
                    If IsNothing(rowUserSelected("Foto")) OrElse IsDBNull(rowUserSelected("Foto")) Then
                        picFoto.Image = Nothing
                    Else
                        picFoto.Image = modFunctions.fnImageFromBytes(rowUserSelected("Foto"))
                    End If
                    ' Disposed only after the new image is assigned, so the PictureBox never holds
                    ' a disposed image.
                    If imgOld IsNot Nothing Then imgOld.Dispose()

                    ' Each TextBox in these group boxes is named after a users-table column, and
                    ' its Name is used as the column key for the row indexer.
                    For Each textReceiver As TextBox In gbTabDetails.Controls.OfType(Of TextBox)
                        textReceiver.Text = rowUserSelected(textReceiver.Name).ToString
                    Next
                    For Each textReceiver As TextBox In gbTabDetails2.Controls.OfType(Of TextBox)
                        textReceiver.Text = rowUserSelected(textReceiver.Name).ToString
                    Next

                Case UserTypes.FunctionCards
                    'Funkcija
                    For Each rbFunction As RadioButton In gbFunction.Controls.OfType(Of RadioButton)
                        ' Each RadioButton's Tag holds an FCard value; the first match is checked,
                        ' and if none matches, the earlier check is left as it was.
                        If CInt(rbFunction.Tag) = CInt(rowUserSelected("FCard")) Then
                            rbFunction.Checked = True
                            Exit For
                        End If
                    Next
            End Select
        End If
    End Sub
End Class
End Namespace
