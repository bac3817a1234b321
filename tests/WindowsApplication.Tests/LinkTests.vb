Public Class LinkTests

    <Fact>
    Public Sub ConnectsAndIdentifiesTheUnit()
        Harness.Run(Sub(h)
                        Dim main = h.Start()
                        Assert.NotEqual(frmMain.AppStateNum.APP_INIT, main.intAppStat)
                        Assert.Equal("ZX400L", h.Ps().strName)
                        Assert.Contains("0.00～84.00V", main.ToolStripStatusLabel1.Text)
                        Assert.Equal(84D, Harness.Ctl(Of NumericUpDown)(h.Forms.frmControl, "udVolt").Maximum)
                    End Sub)
    End Sub

End Class
