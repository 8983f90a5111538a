''' <summary>
''' Checks that closing FormMain stores its fields under the settings section BlogSession uses and
''' that the next form restores them, with the password stored not as typed; once the save-ID box is
''' cleared, the next form opens with ID and password empty but other fields kept, and Dispose
''' deletes the section after each test.
''' </summary>
Public Class SettingsTest
    Implements IDisposable

    Private Shared Function OpenForm() As FormMain
        Dim form As New FormMain
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub ClosingSavesAndLoadingRestoresSettings()
        Dim form As FormMain = OpenForm()
        form.TextAmebloID.Text = "sample-id"
        form.TextPassword.Text = "Secret-Pass123"
        form.CheckSaveIDPass.Checked = True
        form.TextBlogTitle.Text = "spam*" & vbCrLf
        form.CheckSpamDetection.Checked = True
        form.Close()
        Dim stored As String = GetSetting(BlogSession.APP, BlogSession.SECTION, "Password", "")
        Assert.NotEqual("", stored)
        Assert.DoesNotContain("Secret-Pass123", stored)

        form = OpenForm()
        Assert.Equal("sample-id", form.TextAmebloID.Text)
        Assert.Equal("Secret-Pass123", form.TextPassword.Text)
        Assert.Equal("spam*" & vbCrLf, form.TextBlogTitle.Text)
        Assert.True(form.CheckSpamDetection.Checked)
        ' Cleared before closing, so this close is what drops the saved ID and password.
        form.CheckSaveIDPass.Checked = False
        form.Close()

        form = OpenForm()
        Assert.Equal("", form.TextAmebloID.Text)
        Assert.Equal("", form.TextPassword.Text)
        Assert.Equal("spam*" & vbCrLf, form.TextBlogTitle.Text)
        form.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteSetting(BlogSession.APP, BlogSession.SECTION)
    End Sub
End Class
