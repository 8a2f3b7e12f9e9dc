Imports NUnit.Framework
Imports AttachmentSaveProProp
Imports ElnetoShared.CYSUtil

<TestFixture>
Public Class PageTests
    Inherits HostFixture
    Private m_window As Form

    <SetUp>
    Public Sub ClearSettings()
        ' The four settings these tests read or write are removed before each test, so values
        ' stored by an earlier test cannot show through.
        For Each key As String In {"PromptBeforeFolderSaveWanted", "ExceptionSuppressWarningsWanted", "ExceptionSuppressSuccessWanted", "SavePath"}
            ' A value is stored first so that DeleteSetting always has a key to remove; VB's
            ' DeleteSetting raises an error for a missing key.
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", key, "")
            DeleteSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", key)
        Next
    End Sub

    <Test>
    Public Sub PageOpensWithItsThreeTabsAndTheStoredOptionsClean()
        ' Stored before the page opens, so the checkbox must be loaded from it.
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressWarningsWanted", "True")
        Dim page As UC1 = m_host.ShowPage(m_window)

        Assert.That(page.vsIndexTab1.TabPages.Count, [Is].EqualTo(3))
        Assert.That(page.vsIndexTab1.SelectedIndex, [Is].EqualTo(0))
        Assert.That(page.chkExceptionSuppressWarningsWanted.Checked, [Is].True)
        Assert.That(page.chkPromptBeforeFolderSaveWanted.Checked, [Is].False)
        ' Loading the stored values must count neither as a change nor as a status message to the
        ' host.
        Assert.That(page.Dirty, [Is].False)
        Assert.That(m_host.StatusChanges, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub AChangeIsDirtyAndTellsTheHost_ApplySaves_LoadValuesReadsBack()
        Dim page As UC1 = m_host.ShowPage(m_window)

        page.chkPromptBeforeFolderSaveWanted.Checked = True
        page.chkExceptionsSuppressSuccessPromptsWanted.Checked = True
        Assert.That(page.Dirty, [Is].True)
        ' Each checkbox change notifies the host once: two changes, two notifications.
        Assert.That(m_host.StatusChanges, [Is].EqualTo(2))

        page.Apply()
        Assert.That(page.Dirty, [Is].False)
        Assert.That(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "PromptBeforeFolderSaveWanted", ""), [Is].EqualTo("True"))
        Assert.That(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressSuccessWanted", ""), [Is].EqualTo("True"))
        ' Apply writes every option, so the one never touched is stored as False rather than left
        ' missing.
        Assert.That(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressWarningsWanted", ""), [Is].EqualTo("False"))

        page.chkPromptBeforeFolderSaveWanted.Checked = False
        page.chkExceptionsSuppressSuccessPromptsWanted.Checked = False
        ' LoadValues discards the unapplied unticking and reads back what Apply stored.
        page.LoadValues()
        Assert.That(page.chkPromptBeforeFolderSaveWanted.Checked, [Is].True)
        Assert.That(page.chkExceptionsSuppressSuccessPromptsWanted.Checked, [Is].True)
        Assert.That(page.chkExceptionSuppressWarningsWanted.Checked, [Is].False)
    End Sub

    <Test>
    Public Sub EnabledAndHostMessages()
        Dim page As UC1 = m_host.ShowPage(m_window)
        ' The page is driven through the module interface the host uses.
        Dim api As ElnetoInterfaceEngine.IModulePropAPI = page

        api.Enabled = False
        ' Only the page's direct children are checked.
        For Each child As Control In page.Controls
            Assert.That(child.Enabled, [Is].False, child.Name)
        Next
        api.Enabled = True
        Assert.That(page.vsIndexTab1.Enabled, [Is].True)

        Assert.That(api.SendPropMessage("ResetHelpText", ""), [Is].EqualTo("ok"))
        ' SavePath was deleted in setup, so the module is not yet configured and answers ok, not
        ' yes.
        Assert.That(api.SendPropMessage("ModuleConfiguredCorrectly", ""), [Is].EqualTo("ok"), "no save path yet")
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SavePath", "/tmp/saved")
        Assert.That(api.SendPropMessage("ModuleConfiguredCorrectly", ""), [Is].EqualTo("yes"))
        ' An unknown message is answered ok.
        Assert.That(api.SendPropMessage("SomethingElse", ""), [Is].EqualTo("ok"))
    End Sub
End Class
