''' <summary>
''' Checks the update check and the news against a local Sait server that answers with whatever text
''' its Faily dictionary holds for a path, and 404 for anything else. Each test resets with Sbros,
''' points the program's site and version-file addresses at the server, then starts the program
''' several times through Programma. Ui.Dialogs is not cleared between those starts, so its count
''' grows over the whole test and shows whether a later start added a dialog. The news window is not
''' modal, so it is found among the open forms by its caption.
''' </summary>
Public Class SiteTests

    ''' <summary>
    ''' The caption the news window is looked up by.
    ''' </summary>
    Private Const Novosti As String = "AutoBookmarksPDF - NEWS"

    Private Shared Function OknoNovostei() As Form
        ' FirstOrDefault gives Nothing when no news window is open, which is what Assert.Null
        ' relies on.
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(F) F.Text = Novosti)
    End Function

    <Fact>
    Public Sub ANewerVersionOnTheSiteIsAnnouncedAtStartAndNothingElseIs()
        Ui.Run(Sub()
                   Sbros()
                   Using S As New Sait
                       SaitPrograma = S.Adres
                       PutFileVersionSite = S.Adres & "version.txt"
                       ' "1.2.0" is above the 1.0.0 the About window shows, so it counts as newer;
                       ' the trailing line feed checks that it is trimmed.
                       S.Faily("version.txt") = "1.2.0" & vbLf
                       Dim Zhurnal As String = ZapisatVyzovy("xdg-open")
                       ' Yes to the update question makes the program open its site.
                       Ui.Answers.Enqueue(New Answer(DialogResult.Yes))
                       Programma(Sub(O) Assert.Equal(1, Ui.Dialogs.Count))
                       ' The message puts the site's version after the warning and asks on a
                       ' second, CRLF-separated line.
                       Assert.Equal("Внимание ! Доступна новая версия программы. 1.2.0" & vbCrLf & "Открыть сайт программы ?", Ui.Dialogs(0))
                       Assert.Equal(S.Adres, ZhdatFail(Zhurnal).Trim())

                       S.Faily("version.txt") = "1.0.0"
                       ' An equal version adds no dialog, so the count stays at the 1 from the
                       ' first start.
                       Programma(Sub(O) Assert.Equal(1, Ui.Dialogs.Count))
                   End Using
                   ' The server is disposed here, so the check cannot connect; a failed request
                   ' must not add a dialog either.
                   Programma(Sub(O) Assert.Equal(1, Ui.Dialogs.Count))

                   ' With the check switched off, even 2.0.0 is not announced.
                   UniWriteINI(PutPapkaSaveOpenINI & "\FormNastroika.ini", "FormNastroika", "CheckProverkaObnovlenia", "False")
                   Using S As New Sait
                       PutFileVersionSite = S.Adres & "version.txt"
                       S.Faily("version.txt") = "2.0.0"
                       Programma(Sub(O) Assert.Equal(1, Ui.Dialogs.Count))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub NewsNotYetReadAreShownOnceAndShowNewsShowsThemAgain()
        Ui.Run(Sub()
                   Sbros()
                   Using S As New Sait
                       SaitPrograma = S.Adres
                       PutFileVersionSite = S.Adres & "version.txt"
                       ' Two items, each opened by a "## n" heading; the Russian text also checks
                       ' that the UTF-8 body is read correctly.
                       S.Faily("news.txt") = "## 1" & vbLf & "First news" & vbLf & "## 2" & vbLf & "Вторая новость" & vbLf
                       Programma(Sub(O)
                                     ' Pumps pending messages so the news window has opened before
                                     ' it is looked for.
                                     Application.DoEvents()
                                     ' Single fails unless the news window holds exactly one
                                     ' TextBox.
                                     Assert.Contains("Вторая новость", OknoNovostei().Controls.OfType(Of TextBox)().Single().Text)
                                     OknoNovostei().Close()
                                 End Sub)
                       Programma(Sub(O)
                                     Application.DoEvents()
                                     ' All news were read in the first start, so none is shown
                                     ' now.
                                     Assert.Null(OknoNovostei())
                                     O.MnuOptions.PerformClick()
                                     ' Show News shows every item again, the first one included.
                                     Nastroiki().Button_ShowNews.PerformClick()
                                     Assert.Contains("First news", OknoNovostei().Controls.OfType(Of TextBox)().Single().Text)
                                     OknoNovostei().Close()
                                     Nastroiki().Close()
                                 End Sub)
                       ' Appending a third item leaves one unread; the next start shows only that
                       ' one.
                       S.Faily("news.txt") &= "## 3" & vbLf & "Third news" & vbLf
                       Programma(Sub(O)
                                     Application.DoEvents()
                                     Dim Tekst As String = OknoNovostei().Controls.OfType(Of TextBox)().Single().Text
                                     Assert.Contains("Third news", Tekst)
                                     Assert.DoesNotContain("First news", Tekst)
                                 End Sub)
                   End Using
                   ' The news window is not modal and no update was announced, so no dialog was
                   ' recorded in any start.
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

End Class
