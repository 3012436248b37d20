Imports Extensibility
Imports Microsoft.Office.Interop

''' <summary>
''' Each job as a user runs it: Connect opens frm_menu on a store folder made here, and the test clicks
''' the form's own buttons.
''' </summary>
Public Class FrmMenuTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, and Dispose deletes it,
    ''' so tests never see each other's mails.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly MailBox As String = Path.Combine(root, "MailBox")

    'makes a store with the users' folders and the Inbox's mails, and starts the add-in on it.
    Private Function Start(ByVal mails As Integer, ByVal ParamArray users As String()) As Form
        ' The Inbox is made even when mails is 0, so Connect's Folders("Inbox").Items.Count finds
        ' the folder and gives 0 instead of throwing.
        Directory.CreateDirectory(Path.Combine(MailBox, "Inbox"))
        For Each user As String In users
            Directory.CreateDirectory(Path.Combine(MailBox, "Users", user))
        Next
        For mail As Integer = 1 To mails
            ' Three-digit names (mail001, mail002, …) keep the ordinal name order the same as the
            ' numeric order for up to 999 mails.
            File.WriteAllText(Path.Combine(MailBox, "Inbox", "mail" & mail.ToString("000")), "")
        Next
        ' Connects and starts the add-in in the same order Outlook does, so Connect's shared
        ' applicationObject is set before OnStartupComplete reads it.
        Dim addin As New Connect
        addin.OnConnection(New Outlook.Application(root), ext_ConnectMode.ext_cm_Startup, Nothing, Nothing)
        addin.OnStartupComplete(Nothing)
        ' OnStartupComplete only shows the form, so the test finds it by its name among the open
        ' forms.
        Return Application.OpenForms("frm_menu")
    End Function

    'clicks the button and returns the text of the message box it shows ("" for none), closing the box.
    Private Function Click(ByVal menu As Form, ByVal button As String, Optional ByRef critical As Boolean = False) As String
        Dim shown As String = ""
        Dim isCritical As Boolean
        ' PerformClick does not return while a modal message box is open, so this timer ticks
        ' inside the box's message loop, reads the box's text and icon, and closes it to let the
        ' click finish.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                   If box Is Nothing Then Exit Sub
                                   ' The text and icon are read from the message box form's
                                   ' non-public fields by reflection, because the box exposes no
                                   ' public way to get them.
                                   shown = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                                   ' Any icon at all counts as critical here, so a warning or
                                   ' information icon would also set critical.
                                   isCritical = box.GetType().GetField("icon_image", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box) IsNot Nothing
                                   box.Close()
                               End Sub
        timer.Start()
        Try
            CType(menu.Controls(button), Button).PerformClick()
        Finally
            ' Disposing the timer in Finally stops it from firing during later clicks or after an
            ' exception in the handler.
            timer.Dispose()
        End Try
        critical = isCritical
        Return shown
    End Function

    ''' <summary>
    ''' Takes pairs of control name and text; an odd number of arguments makes the last boxes(i + 1)
    ''' throw.
    ''' </summary>
    Private Sub Type(ByVal menu As Form, ByVal ParamArray boxes As String())
        For i As Integer = 0 To boxes.Length - 1 Step 2
            menu.Controls(boxes(i)).Text = boxes(i + 1)
        Next
    End Sub

    Private Function Mails(ByVal folder As String) As Integer
        Return Directory.GetFiles(Path.Combine(MailBox, folder)).Length
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the open forms first, because closing a form removes it from
        ' Application.OpenForms while the loop would still be reading that collection.
        For Each menu As Form In Application.OpenForms.Cast(Of Form).ToList()
            menu.Close()
        Next
        Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub Start_OpensARowPerUserAndTheInboxTotal()
        Dim menu As Form = Start(7, "Ann", "Bob")
        For Each user As String In {"Ann", "Bob"}
            Assert.Equal(user, menu.Controls("lbl" & user).Text)
            Assert.Equal("0", menu.Controls("tbx" & user).Text)
            Assert.Equal("0", menu.Controls(user).Text)
        Next
        Assert.Equal("7", menu.Controls("lbl_total_mails").Text)
        Assert.False(menu.Controls("Button1").Visible)
        Assert.False(menu.Controls("ProgressBar1").Visible)
        Assert.Equal(51 + 5 * 15, menu.Controls("btn_calculate").Top)
    End Sub

    <Fact>
    Public Sub Calculate_TurnsPercentsIntoCountsAndShowsDivide()
        ' 12.5, 12.5 and 75 percent of 200 mails give 25, 25 and 150, which add up to 200, so no
        ' message box is shown and Divide (Button1) appears.
        Dim menu As Form = Start(200, "Ann", "Bob", "Cid")
        Type(menu, "tbxAnn", "12.5", "tbxBob", "12.5", "tbxCid", "75")
        Assert.Equal("", Click(menu, "btn_calculate"))
        Assert.Equal({"25", "25", "150"}, {menu.Controls("Ann").Text, menu.Controls("Bob").Text, menu.Controls("Cid").Text})
        Assert.Equal("200", menu.Controls("lbl_total").Text)
        Assert.True(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub Calculate_AsksForHandEditsWhenTheCountsMissTheTotal()
        ' 33 percent of 10 mails gives 3 for each user, so the counts add up to 9 instead of 10,
        ' and the form asks for hand edits and keeps Divide hidden.
        Dim menu As Form = Start(10, "Ann", "Bob", "Cid")
        Type(menu, "tbxAnn", "33", "tbxBob", "33", "tbxCid", "33")
        Assert.StartsWith("The calculated number of mails to divide is not the same", Click(menu, "btn_calculate"))
        Assert.Equal("9", menu.Controls("lbl_total").Text)
        Assert.False(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub Calculate_SaysNothingToDivideOnAnEmptyInbox()
        Dim menu As Form = Start(0, "Ann")
        Type(menu, "tbxAnn", "100")
        Assert.Equal("Nothing to divide!!", Click(menu, "btn_calculate"))
        Assert.False(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub Calculate_RefusesAnEmptyPercent()
        Dim menu As Form = Start(10, "Ann", "Bob")
        ' An empty percent box is refused, and the count boxes keep their 0, so the check runs
        ' before any count is written.
        Type(menu, "tbxAnn", "", "tbxBob", "100")
        Assert.Equal("Only numeric values are allowed in these textboxes.", Click(menu, "btn_calculate"))
        Assert.Equal({"0", "0"}, {menu.Controls("Ann").Text, menu.Controls("Bob").Text})
        Assert.False(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub ReCalculate_ShowsDivideWhenHandEditedCountsMatchTheTotal()
        Dim menu As Form = Start(190, "Ann", "Bob", "Cid")
        ' An empty count box is accepted on re-calculate; with Cid at 169 the counts add up to 189
        ' instead of 190, so no box is shown but Divide stays hidden until Cid is 170.
        Type(menu, "Ann", "", "Bob", "20", "Cid", "169")
        Assert.Equal("", Click(menu, "Button2"))
        Assert.False(menu.Controls("Button1").Visible)
        Type(menu, "Cid", "170")
        Assert.Equal("", Click(menu, "Button2"))
        Assert.Equal("190", menu.Controls("lbl_total").Text)
        Assert.True(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub ReCalculate_RefusesNonNumericCounts()
        Dim menu As Form = Start(10, "Ann")
        Type(menu, "Ann", "ten")
        Assert.Equal("Only numeric values are allowed in these textboxes.", Click(menu, "Button2"))
        Assert.False(menu.Controls("Button1").Visible)
    End Sub

    <Fact>
    Public Sub Divide_MovesEachUsersCountAndCloses()
        Dim menu As Form = Start(190, "Ann", "Bob", "Cid")
        ' Ann's empty count moves no mails, and 20 plus 170 move all 190, so the Inbox is left
        ' empty and the form closes itself.
        Type(menu, "Ann", "", "Bob", "20", "Cid", "170")
        Click(menu, "Button2")
        Assert.Equal("190 Mails have been divided to the selected users.", Click(menu, "Button1"))
        Assert.Equal({0, 20, 170, 0}, {Mails("Users/Ann"), Mails("Users/Bob"), Mails("Users/Cid"), Mails("Inbox")})
        Assert.True(menu.IsDisposed)
    End Sub

    <Fact>
    Public Sub Divide_ShowsACriticalMessageForAUserWithNoFolder()
        Dim menu As Form = Start(10, "Ann", "Bob")
        ' Bob's folder is deleted after his row was built, so Divide's lookup of it fails with the
        ' stub's COMException text, shown with an icon.
        Directory.Delete(Path.Combine(MailBox, "Users", "Bob"))
        Type(menu, "Ann", "4", "Bob", "6")
        Click(menu, "Button2")
        Dim critical As Boolean
        Assert.Equal("The attempted operation failed. An object could not be found.", Click(menu, "Button1", critical))
        Assert.True(critical)
        ' Ann's 4 mails were already moved before Bob's lookup failed, so the 6 left in the Inbox
        ' show that Divide stops at the failing user and keeps the form open.
        Assert.Equal({4, 6}, {Mails("Users/Ann"), Mails("Inbox")})
        Assert.False(menu.IsDisposed)
    End Sub
End Class
