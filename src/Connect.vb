Imports Extensibility
Imports Microsoft.Office.Interop

''' <summary>
''' The add-in that Outlook connects at start. It keeps Outlook's application for frm_menu's Divide
''' and opens frm_menu on the store that lbl_mailbox names, with one row per folder under "Users".
''' </summary>
Public Class Connect
    Implements IDTExtensibility2

    Public Shared applicationObject As Object

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements IDTExtensibility2.OnConnection
        applicationObject = application
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements IDTExtensibility2.OnStartupComplete
        Dim menu As New frm_menu
        Dim [Namespace] As Outlook.NameSpace = applicationObject.GetNamespace("MAPI")
        Dim MailBox As Outlook.MAPIFolder = [Namespace].Folders(menu.lbl_mailbox.Text)
        Dim top As Integer = 30
        For Each User As Outlook.MAPIFolder In MailBox.Folders("Users").Folders
            'a row 15 pixels below the last one: name, percent and count.
            menu.Controls.Add(New Label With {.Name = "lbl" & User.Name, .Text = User.Name, .AutoSize = True, .Location = New Point(12, top)})
            menu.Controls.Add(New TextBox With {.Name = "tbx" & User.Name, .Text = "0", .Location = New Point(230, top), .Width = 40})
            menu.Controls.Add(New TextBox With {.Name = User.Name, .Text = "0", .Location = New Point(276, top), .Width = 36})
            top += 15
        Next
        menu.lbl_total_mails.Text = MailBox.Folders("Inbox").Items.Count
        menu.Show()
    End Sub
End Class
