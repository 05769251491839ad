Imports System.Threading
Imports COMPASS

Public Class LinkTests
    <Fact>
    Public Sub TheMainWindowFollowsTheUnitStateAndClosingEndsTheLink()
        SeedSettings()
        ' Read by the reply function on every status request, so changing it below changes what
        ' the unit reports.
        Dim errBits As Byte = &H4
        Using unit As New FakeUnit()
            unit.Reply = Function(f)
                             Select Case f(0)
                                 Case &H7
                                     Dim a = FakeUnit.Frame(&H7)
                                     ' Version 4 in byte 13 and ASCII "FAKE" from byte 16 give the
                                     ' label "ver.4 (FAKE)".
                                     a(13) = 4
                                     Text.Encoding.ASCII.GetBytes("FAKE").CopyTo(a, 16)
                                     Return a
                                 Case &H6
                                     ' Data starts at offset 2, so errBits lands in byte 4. Bytes
                                     ' 7-8 are 0x01C8 = 456, shown as "Used：45.6%".
                                     Return FakeUnit.Frame(&H6, &H5, &H3, errBits, &H0, &H11, 1, 200)
                             End Select
                             Return Nothing
                         End Function
            RunSta(Sub()
                       Dim m = StartMain(1)
                       Assert.True(WaitFor(Function() m.lblFwVersion.Text = "ver.4 (FAKE)"))
                       Assert.True(WaitFor(Function() m.lblErrorInformation.Text = "Sensor cable disconnection"))
                       Assert.True(m.btnStart.Enabled)
                       Assert.Equal("Logging", m.lblStatusAcquire.Text)
                       Assert.EndsWith("PIO", m.lblTrigger.Text)
                       Assert.Equal(Color.LimeGreen, m.lblPlusIn0.ForeColor)
                       Assert.Equal(Color.DimGray, m.lblPlusIn1.ForeColor)
                       Assert.Equal(Color.LimeGreen, m.lblPlusIn2.ForeColor)
                       Assert.Equal(Color.LimeGreen, m.lblPlusOut1.ForeColor)
                       Assert.Equal("Used：45.6%", m.lblSdUsed.Text)
                       Assert.EndsWith("Enable", m.lblSdMode.Text)
                       Assert.True(m.lblSdUsed.Visible)

                       ' A different error bit must replace the shown text, and clearing all bits
                       ' must show "---".
                       errBits = &H40
                       Assert.True(WaitFor(Function() m.lblErrorInformation.Text = "Abnormal filter setting"))
                       errBits = 0
                       Assert.True(WaitFor(Function() m.lblErrorInformation.Text = "---"))
                       m.Close()
                   End Sub)
            ' After the window closes, no frames may arrive for 1.5 s, showing the polling ended
            ' with the link.
            Dim sent = unit.Received.Count
            Thread.Sleep(1500)
            Assert.Equal(sent, unit.Received.Count)
        End Using
    End Sub
End Class
