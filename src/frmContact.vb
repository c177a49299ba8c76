' Dialog for editing a Contacts collection. Setting the Contacts property fills the list box.
' Selecting an item loads its fields into the text boxes, and each text box's TextChanged handler
' writes back into the selected Contact. New and Remove change both the list box and ContactList
' so the two stay in step, and OK saves the whole collection. The property must be set before New
' or Remove is clicked, since both use m_contacts directly.
Imports System.ComponentModel
Public Class frmContact
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The collection being edited; OK calls Save on it.
    ''' </summary>
    Private m_contacts As Contacts
    Public WriteOnly Property Contacts() As Contacts
        Set(ByVal Value As Contacts)
            m_contacts = Value
            lstContact.Items.Clear()
            Dim item As Contact
            ' The list box holds the very items of Value.ContactList, so edits made below reach
            ' what Save writes.
            For Each item In Value.ContactList
                lstContact.Items.Add(item)
            Next
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not m_contacts Is Nothing Then
            ' A failed save is shown and the dialog stays open with the edits.
            Try
                m_contacts.Save()
                Me.Close()
            Catch x As Exception
                MessageBox.Show(x.Message)
            End Try
        End If
    End Sub


    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' Items.Add returns the new item's index, so selecting it at once runs
        ' SelectedIndexChanged, which loads the blank Contact into the fields.
        lstContact.SelectedIndex = lstContact.Items.Add(New Contact)
        ' The same object goes into ContactList, so later edits to it are saved.
        m_contacts.ContactList.Add(lstContact.SelectedItem)
    End Sub

    Private Sub lstContact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstContact.SelectedIndexChanged
        ' No selection, as after Remove, clears every field. Each clear fires a TextChanged
        ' handler, which returns early on this same check.
        If lstContact.SelectedItem Is Nothing Then
            txtFirst.Text = ""
            txtLast.Text = ""
            cboTitle.Text = ""
            txtMiddle.Text = ""
            txtSuffix.Text = ""
            txtAddress.Text = ""
        Else
            ' Each assignment fires that box's TextChanged handler, which writes the same value
            ' back into this Contact.
            With CType(lstContact.SelectedItem, Contact)
                txtFirst.Text = .FirstName
                txtLast.Text = .LastName
                cboTitle.Text = .Title
                txtMiddle.Text = .Middle
                txtSuffix.Text = .Suffix
                txtAddress.Text = .Address
            End With
        End If

    End Sub

    Private Sub txtFirst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFirst.TextChanged
        ' This guard keeps typing from failing when nothing is selected.
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).FirstName = txtFirst.Text
        ' A repaint shows the new name. Setting the list box text would select the first item with
        ' that text, which can be another contact.
        lstContact.Invalidate()
    End Sub

    Private Sub txtLast_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLast.TextChanged
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).LastName = txtLast.Text
        lstContact.Invalidate()
    End Sub

    Private Sub txtMiddle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMiddle.TextChanged
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).Middle = txtMiddle.Text
    End Sub

    Private Sub txtSuffix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuffix.TextChanged
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).Suffix = txtSuffix.Text

    End Sub

    Private Sub cboTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTitle.TextChanged
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).Title = cboTitle.Text
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        If lstContact.SelectedItem Is Nothing Then Return
        CType(lstContact.SelectedItem, Contact).Address = txtAddress.Text
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' ContactList is changed first, while SelectedItem still refers to the contact; removing
        ' it from Items changes the selection.
        m_contacts.ContactList.Remove(lstContact.SelectedItem)
        lstContact.Items.Remove(lstContact.SelectedItem)
        ' Clearing the selection runs SelectedIndexChanged, which empties the fields.
        lstContact.SelectedItem = Nothing
    End Sub
End Class
