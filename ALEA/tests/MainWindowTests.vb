''' <summary>
''' Tests build frmMain and frmAbout, show them, click their controls and check the visible state
''' that results.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowOpensOnANewProjectWithOnlyTheDescriptivePanelActive()
        ' Cleared first, so the NotNull check shows that showing frmMain creates a project.
        prj = Nothing
        Using f As New frmMain
            f.Show()
            Assert.NotNull(prj)
            Assert.Equal("Data file", f.Label10.Text)
            Assert.False(f.lblAjustes.Active)
            f.lblDados.PerformClick()
            Assert.True(f.lblDados.Selected)
            Assert.Equal(220, f.pnAnaliseDescritiva.Left)
            ' An inactive side-bar label does not switch panels.
            f.lblAjustes.PerformClick()
            ' It stays at -1000, off-screen, while the descriptive panel sits at 220.
            Assert.Equal(-1000, f.pnAjustes.Left)
        End Using
    End Sub

    <Fact>
    Public Sub AboutDialogClosesOnOK()
        Using f As New frmAbout
            f.Show()
            f.cmdOK.PerformClick()
            Assert.False(f.Visible)
        End Using
    End Sub

End Class
