' The form splits the messages in one Outlook mailbox's Inbox among user folders. On load it
' stacks the buttons and progress bar under the rows of labels. Calculate turns the percentages in
' the "tbx" textboxes into mail counts in their paired textboxes, and Recalculate re-sums counts
' edited by hand. Button1 is shown only when that sum matches lbl_total_mails. Button1 then moves
' messages into the folder under "Users" that has each count textbox's name. A count textbox named
' X pairs with a percent textbox named "tbx" & X.
Option Explicit On
Imports Microsoft.Office.Interop
Public Class frm_menu
    ''' <summary>
    ''' Untyped field, so calls such as GetNamespace on it are late-bound; it is set only when
    ''' Button1 is clicked.
    ''' </summary>
    Dim Application
    Private Sub frm_menu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim textboxcount As Integer
            Dim location As Point
            Dim c As Control

            'count the number of "lbl" labels
            For Each c In Me.Controls
                If TypeOf c Is Label And Microsoft.VisualBasic.Left(c.Name, 3) = "lbl" Then
                    textboxcount += 1
                End If
            Next

            'put points on the right locations
            location.X = 15
            ' Each counted label row takes 15 pixels. For example, 4 labels put both buttons at
            ' Y=111 and make the form 187 high.
            location.Y = 51 + (textboxcount * 15)
            btn_calculate.Location = location
            location.X = 131
            location.Y = 51 + (textboxcount * 15)
            Button2.Location = location
            location.X = 394
            location.Y = 63 + (textboxcount * 15)
            ProgressBar1.Location = location
            Me.Height = 127 + (textboxcount * 15)
            'make controls invisible for now.
            Button1.Visible = False
            ProgressBar1.Visible = False
        Catch
        End Try

    End Sub

    Private Sub btn_calculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_calculate.Click
        Dim actualtotalpercent As Double
        Dim total As Double = 0
        Dim c As Control
        Dim totalmails As Double
        For Each c In Me.Controls
            If TypeOf c Is TextBox And Microsoft.VisualBasic.Left(c.Name, 3) = "tbx" Then
                Debug.Print(c.Text)
                If Not IsNumeric(c.Text) Then
                    MsgBox("Only numeric values are allowed in these textboxes.")
                    Exit Sub
                End If
                ' The percentages are summed instead of assumed to be 100, so any relative weights
                ' work.
                actualtotalpercent += CDbl(c.Text)
            End If
        Next

        totalmails = CDbl(lbl_total_mails.Text)
        If totalmails = 0 Then
            MsgBox("Nothing to divide!!")
            Exit Sub
        End If
        ' For example, 200 mails with weights 30 and 70 give amplification 2, which turns into
        ' counts of 60 and 140.
        Dim amplification As Double = totalmails / actualtotalpercent
        For Each c In Me.Controls
            If TypeOf c Is TextBox And Not Microsoft.VisualBasic.Left(c.Name, 3) = "tbx" Then
                Dim controlname As String = "tbx" & c.Name
                ' Relies on every non-"tbx" textbox having a "tbx" partner with the same suffix
                ' and a numeric value.
                Dim percent As Double = CDbl(Me.Controls.Item(controlname).Text)
                ' Math.Round rounds halves to even by default, so the rounded counts can sum to
                ' more or less than the total; the comparison below catches that.
                Dim newvalue As Double = Math.Round(percent * amplification)
                c.Text = newvalue
                total += newvalue
            End If
        Next
        lbl_total.Text = total.ToString
        ' Compared as text, so "200" must match the label's exact text.
        If lbl_total.Text = lbl_total_mails.Text Then
            'yes! 
            Button1.Visible = True
        Else
            'no
            MsgBox("The calculated number of mails to divide is not the same as the total of mails." & vbNewLine & "Please change some values by hand and press 'Recalculate'.")
            Button1.Visible = False
            ProgressBar1.Visible = False
        End If

    End Sub
    'the little demo!!!
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Application = PririLin.Connect.applicationObject
        Try
            Dim countbox As Control
            Dim Folder As Outlook.MAPIFolder
            Dim NewFolder As Outlook.MAPIFolder

            Dim Inbox As Outlook.MAPIFolder

            ' Opens the top-level store whose name is in lbl_mailbox; "Users" and "Inbox" must
            ' exist directly under it.
            Dim [Namespace] As Outlook.NameSpace = Application.GetNamespace("MAPI")
            Dim NewMailBox As Outlook.MAPIFolder = [Namespace].Folders(lbl_mailbox.Text)

            Folder = NewMailBox.Folders("Users")
            Inbox = NewMailBox.Folders("Inbox")
            ProgressBar1.Visible = True
            For Each countbox In Me.Controls
                'move each directory textbox value to each specific folder!
                If TypeOf countbox Is TextBox And Not Microsoft.VisualBasic.Left(countbox.Name, 3) = "tbx" Then
                    Dim counter As Integer = 1
                    Dim counter2 As Integer = 0
                    ' Users with a blank or zero count are skipped.
                    If countbox.Text = "0" Or countbox.Text = "" Then
                    Else
                        Dim InboxCount As Double
                        InboxCount = Inbox.Items.Count
                        ' An empty Inbox ends the whole move without a message.
                        If InboxCount = 0 Then Exit Sub
                        Dim newdirectory As String = countbox.Name
                        Dim DivideValue As Double = CInt(countbox.Text)
                        Dim DivideMails As Double = InboxCount / DivideValue
                        ' The effect of the rounding and correction below is to round down. For
                        ' example, 100 items and a count of 30 give 3.33, so the stride is 3.
                        Dim divvalue As Double = DivideMails
                        'now round the divide value!!! ex 6,4 to 6 and 6,5 to 7
                        DivideMails = Math.Round(DivideMails)
                        'if the divide value is not the same as the divided mailbox value, then take -1.
                        If DivideMails > divvalue Then
                            DivideMails = DivideMails - 1
                        End If
                        'get for every userdirectory its new directory
                        NewFolder = Folder.Folders(newdirectory)

                        'no set the "for loop" to the size of the inbox.
                        For counter = Inbox.Items.Count To 1 Step -CInt(DivideMails)

                            'check if the counter2 is the same as the divide value
                            If counter2 = DivideValue Then Exit For

                            'move the items!
                            Inbox.Items.Item(counter).Move(NewFolder)

                            'now change the progress bar.
                            Dim procent As Integer = 100 - ((Inbox.Items.Count * 100) / CDbl(lbl_total_mails.Text))

                            'give the progess bar it's new values!
                            ProgressBar1.Value = procent
                            'raise a row.
                            counter2 += 1
                        Next
                    End If
                End If
            Next
            MsgBox(lbl_total_mails.Text & " Mails have been divided to the selected users.")
            Me.Close()
            'bye bye, bye bye!
        Catch ex As Exception
            ' Outlook or lookup errors, such as a missing folder, are shown with their source as
            ' the title.
            MsgBox(ex.Message, MsgBoxStyle.Critical, ex.Source)
        End Try
    End Sub

    ''' <summary>
    ''' Re-sums the counts after edits by hand, with blanks counting as zero, and shows Button1 only
    ''' when the sum equals the total.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim total As Double = 0 'set the total to 0
        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is TextBox And Not Microsoft.VisualBasic.Left(c.Name, 3) = "tbx" Then

                If c.Text = "" Then
                Else
                    If Not IsNumeric(c.Text) Then
                        MsgBox("Only numeric values are allowed in these textboxes.")
                        Exit Sub
                    End If

                    total += CDbl(c.Text) 'get the value of the textbox
                End If
            End If
        Next
        lbl_total.Text = total
        If lbl_total.Text = lbl_total_mails.Text Then
            Button1.Visible = True
        Else
            Button1.Visible = False
        End If

    End Sub
End Class
