Public Class ImportComputers
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
#End Region

    Public computers As New Collection
    Public adminUsername As String = ""
    Public password As String = ""
    Public isPasswordRandom As Boolean = False

    '
    'Gets a list of networks and populates the domain list.
    '
    Private Sub refreshDomainList()
        Dim list As TreeView
        Dim tn As TreeNode = Nothing
        Dim wo As Object = Nothing
        Dim first As Boolean = True

        'Disable this form's controls
        ComboBoxDomains.Enabled = False
        ButtonList.Enabled = False

        'Clear the list of domains, then reset it to the default:
        ComboBoxDomains.Items.Clear()
        ' Items.Add returns the new item's index, so this selects the placeholder. That selection
        ' also raises SelectedIndexChanged, which resets the server list.
        ComboBoxDomains.SelectedIndex = ComboBoxDomains.Items.Add("Searching for domains...")

        ' Repaints now so the placeholder shows before the network enumeration blocks the UI
        ' thread.
        Refresh()

        list = EnumerateNetwork.GetEnumNet(1, tn, Nothing, wo)

        If Not IsNothing(list) Then
            Dim nodesEnum As System.Collections.IEnumerator = list.Nodes.GetEnumerator

            'Clear the list of domains:
            ComboBoxDomains.Items.Clear()

            'Add the list of domains:
            While nodesEnum.MoveNext()

                If first Then
                    'Select this item
                    first = False
                    ComboBoxDomains.SelectedIndex = ComboBoxDomains.Items.Add(nodesEnum.Current.Text)
                Else
                    ComboBoxDomains.Items.Add(nodesEnum.Current.Text)
                End If

            End While

            ' Still True means the enumeration returned no nodes. The list and button stay
            ' disabled, so the placeholder text is never used as a domain name.
            If first Then
                'Nothing is in the list.
                ComboBoxDomains.SelectedIndex = ComboBoxDomains.Items.Add("No domains found.")
            Else
                'Activate the contols
                ComboBoxDomains.Enabled = True
                ButtonList.Enabled = True

            End If

        Else
            ComboBoxDomains.SelectedIndex = ComboBoxDomains.Items.Add("No domains found.")
        End If

        Refresh()

    End Sub

    '
    'Clears the list of servers.
    '
    Private Sub clearServerList()
        'Disable this form's controls
        ListBoxComputers.Enabled = False

        'Clear the list of computers, then reset it to the default:
        ListBoxComputers.Items.Clear()
        ' The list box is disabled, so these hint lines cannot be selected and imported.
        ListBoxComputers.Items.Add("Click ""List..."" to view computers")
        ListBoxComputers.Items.Add("in selected domain.")
    End Sub

    '
    'Gets a list of servers and populates the server list.
    '
    Private Sub refreshServerList()
        Dim list As TreeView
        Dim tn As TreeNode = Nothing
        Dim wo As Object = Nothing
        Dim nodeEnum As System.Collections.IEnumerator

        'Disable this form's controls
        ListBoxComputers.Enabled = False

        'Clear the list of computers, then reset it to the default:
        ListBoxComputers.Items.Clear()
        ListBoxComputers.Items.Add("Searching for computers.")
        ListBoxComputers.Items.Add("Please wait...")

        Refresh()

        ' The selected item's text is passed as the domain whose computers are listed.
        list = EnumerateNetwork.GetEnumNet(1, tn, CStr(ComboBoxDomains.SelectedItem), wo)

        'Clear the list of computers:
        ListBoxComputers.Items.Clear()

        ' If nothing comes back, the list stays empty and disabled.
        If Not IsNothing(list) Then
            nodeEnum = list.Nodes.GetEnumerator

            'Add the list of computers:
            While nodeEnum.MoveNext()
                ListBoxComputers.Items.Add(nodeEnum.Current.Text)
            End While

            'Activate the controls
            ListBoxComputers.Enabled = True
        End If

        Refresh()

    End Sub

    '
    'Prepare the form for data.
    '
    Private Sub ImportComputers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        refreshDomainList()
    End Sub

    '
    'The cancel button
    '
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    '
    'The Import Computers button
    '
    Private Sub ButtonImportComputers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonImportComputers.Click

        Dim itemsEnum As System.Collections.IEnumerator = ListBoxComputers.SelectedItems.GetEnumerator

        'Go through the list of selected computers:
        While itemsEnum.MoveNext()
            ' Adds the selected list-box strings. With nothing selected, computers stays empty.
            computers.Add(itemsEnum.Current)
        End While

        'Set the credentials:
        If RadioButtonPasswordEmpty.Checked Then
            password = ""
            isPasswordRandom = False
        ElseIf RadioButtonPasswordRandom.Checked Then
            ' The password field is not assigned here and keeps its previous value.
            ' isPasswordRandom is the only signal for this choice.
            isPasswordRandom = True
        Else
            password = TextBoxPassword.Text
            isPasswordRandom = False
        End If
        adminUsername = TextBoxAdminUsername.Text

        Me.Close()

    End Sub

    '
    'The create list button
    '
    Private Sub ButtonList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonList.Click
        refreshServerList()
    End Sub

    '
    'When the selected domain / workgroup is changed
    '
    Private Sub ComboBoxDomains_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDomains.SelectedIndexChanged
        ' Stops the list from showing computers from a domain other than the selected one.
        clearServerList()
    End Sub

End Class
