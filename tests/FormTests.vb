' WinForms under Mono must not be driven from several threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds, shows and disposes its own frmMain and drives it through its Friend controls.
''' Pump is Shared so QuoteTests can use it as well.
''' </summary>
Public Class FormTests

    ' Runs the form's events for the given time, or until done says so.
    Friend Shared Sub Pump(ByVal milliseconds As Integer, Optional ByVal done As Func(Of Boolean) = Nothing)
        ' The deadline is fixed once. The loop tests the time before done, so done is never called
        ' after the deadline, and with no done the loop runs the full time.
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until AndAlso (done Is Nothing OrElse Not done())
            ' DoEvents handles the queued window messages, so the form's events run on this test
            ' thread while the test waits. The 10 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub SettingsAreRestoredOnLoadAndSavedOnClose()
        Using form As New frmMain
            ' The form's own product name: under the test host, Application.ProductName is the caller's.
            Dim product As String = form.ProductName
            ' SaveSetting stores strings under the form's product name and the "Settings" section,
            ' which the assertions below show the form reads back when it is shown.
            SaveSetting(product, "Settings", "Symbols", "AAA BBB")
            SaveSetting(product, "Settings", "ShouldGetQuote", "True")
            SaveSetting(product, "Settings", "RefreshRate", "7")
            Try
                form.Show()
                Assert.Equal("AAA BBB", form.txtSymbols.Text)
                Assert.True(form.chkFetchQuote.Checked)
                ' The literal is Decimal because NumericUpDown.Value is Decimal, and Assert.Equal
                ' compares values of the same type.
                Assert.Equal(7D, form.nudRefreshRate.Value)
                Assert.True(form.nudRefreshRate.Enabled)
                ' The interval is the rate in seconds times 1000, so 7 gives 7000 ms.
                Assert.Equal(7000, form.tmrGetQuote.Interval)
                Assert.True(form.tmrGetQuote.Enabled)

                ' The padding checks that the symbols are trimmed before saving: " CCC " is saved
                ' as "CCC".
                form.txtSymbols.Text = " CCC "
                form.chkFetchQuote.Checked = False
                form.nudRefreshRate.Value = 30
                form.Close()
                Assert.Equal("CCC", GetSetting(product, "Settings", "Symbols"))
                Assert.Equal("False", GetSetting(product, "Settings", "ShouldGetQuote"))
                Assert.Equal("30", GetSetting(product, "Settings", "RefreshRate"))
            Finally
                ' Finally removes the section even when an assertion fails, so the values do not
                ' carry over to the next frmMain.
                DeleteSetting(product, "Settings")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RefreshRateAndGetQuoteDriveTheTimer()
        Using form As New frmMain
            form.Show()
            ' The check box is set first, so the timer is on when the rate changes: 42 gives 42000
            ' ms.
            form.chkFetchQuote.Checked = True
            form.nudRefreshRate.Value = 42
            Assert.Equal(42000, form.tmrGetQuote.Interval)

            ' Unchecking stops the timer and disables the rate box, the reverse of the restored
            ' state checked above.
            form.chkFetchQuote.Checked = False
            Assert.False(form.tmrGetQuote.Enabled)
            Assert.False(form.nudRefreshRate.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BlankSymbolsLeaveTheListInPlace()
        Using form As New frmMain
            Dim ticks As Integer
            ' The handler is added before Show and counts every tick, proving the timer really
            ' fired.
            AddHandler form.tmrGetQuote.Tick, Sub() ticks += 1
            form.Show()
            ' The "OLD" row marks the list: after ticks with whitespace-only symbols it must still
            ' be the only row.
            form.lvwQuotes.Items.Add("OLD")
            form.txtSymbols.Text = "   "
            ' With a 1-second rate, 1300 ms of pumping leaves room for at least one tick.
            form.nudRefreshRate.Value = 1
            form.chkFetchQuote.Checked = True
            Pump(1300)
            Assert.True(ticks > 0)
            Assert.Equal(1, form.lvwQuotes.Items.Count)
            Assert.True(form.txtSymbols.Enabled)
        End Using
    End Sub
End Class
