Imports System.Drawing
Imports System.Windows.Forms
Imports ePDMGatewayStandard2014.myPDMPanel
Imports Xunit

Public Class UserPanelTests

    ' The setup pages fold a panel to its title bar and reopen it to ExpandHight;
    ' AllControlLocalize then moves the controls below by the change.
    <Fact>
    Public Sub Expand_False_ShrinksThePanelToItsTitle()
        Using oForm As New Form()
            Dim oPanel As New UserPanel With {.Location = New Point(10, 10), .Size = New Size(400, 150), .ExpandHight = 150,
                                              .TitleFont = New Font("Microsoft Sans Serif", 11.0!), .Title = "Options"}
            Dim oBelow As New Button With {.Location = New Point(10, 170)}
            oForm.Controls.Add(oPanel)
            oForm.Controls.Add(oBelow)

            oPanel.Expand = False
            oPanel.AllControlLocalize(False)

            Assert.True(oPanel.Height >= oPanel.TitleFont.Height AndAlso oPanel.Height < 150, "folded height " & oPanel.Height)
            Assert.Equal(170 - (150 - oPanel.Height), oBelow.Top)

            oPanel.Expand = True
            oPanel.AllControlLocalize(False)

            Assert.Equal(150, oPanel.Height)
            Assert.Equal(170, oBelow.Top)
        End Using
    End Sub
End Class
