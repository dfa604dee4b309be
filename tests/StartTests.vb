''' <summary>
''' Starts the program with no database or settings file in the program folder, then checks in one
''' UI-thread run what a first start leaves behind. It expects both files to be created and the
''' schema to be at version 6 with empty loan tables. It also expects the upgrade and trial
''' messages, filled lookup lists, the grid column layouts, and the About panel in front with the
''' registration button showing.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartMakesTheDatabaseAndShowsTheTrial()
        Ui.Run(Sub()
                   Dim main As renrevik.frmMain = StartProgram()
                   Assert.True(IO.File.Exists(ProgramFolder & "data.sdf"))
                   Assert.True(IO.File.Exists(ProgramFolder & "settings.xml"))
                   Assert.Equal(6L, CLng(Sql("Select iVersion from tVersion")))
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tLoan")))
                   Assert.Equal(0L, CLng(Sql("Select Count(*) from tLoanHistory")))
                   Assert.Contains("Database upgraded to V1.06", Messages)
                   Assert.Contains("You have 30 days remaining to try this software.", Messages)
                   ' The category list must hold the sample categories sorted case-insensitively
                   ' and in that order, because Assert.Equal compares the two sequences item by
                   ' item.
                   Assert.Equal(renrevik.gvCategorySamples.OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase), main.cboDetails_Category.Items.Cast(Of String)())
                   Assert.Equal(renrevik.gvRateSamples.Length, main.cboDetails_Rate.Items.Count)
                   Assert.Contains("Paperback", main.cboDetails_Type.Items.Cast(Of String)())
                   Assert.Equal(19, main.dgdEnquire.TableStyles("tRecords").GridColumnStyles.Count)
                   Assert.Equal(6, main.dgdLoan.TableStyles("tLoan").GridColumnStyles.Count)
                   Assert.Equal(0, main.Controls.GetChildIndex(main.pnlAbout))
                   Assert.True(ToolbarClear(main, main.tbrMain))
                   Assert.StartsWith("Trial Version (", main.lblAbout.Text)
                   Assert.True(main.btn_Registration.Visible)
                   main.Close()
               End Sub)
    End Sub

End Class
