''' <summary>
''' Four click handlers each collapse or expand one section panel. Each panel's Tag holds its state:
''' "1" means expanded, "0" collapsed. A click flips the state, resizes the panel (height 25 or 80),
''' shows or hides its scale control, swaps the header image between the plus and minus pictures,
''' and moves the panel's p-value label. The sections share no state beyond those two pictures.
''' </summary>
Public Class HypothesisTests

    Private Sub lblAleatoriedade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblAleatoriedade.Click
        ' Any Tag other than "1", including one never set, takes the expand branch. So the first
        ' click on such a panel expands it.
        If pnAleatoriedade.Tag = "1" Then
            pnAleatoriedade.Height = 25
            scaleAleatoriedade.Visible = False
            lblAleatoriedade.Image = picPlus.Image
            pnAleatoriedade.Tag = "0"
            ' When collapsed, the p-value label moves to Top 5, inside the 25-pixel header strip,
            ' so the result stays visible.
            Me.lblPValueAleatoriedade.Left = 355
            Me.lblPValueAleatoriedade.Top = 5
        Else
            pnAleatoriedade.Height = 80
            scaleAleatoriedade.Visible = True
            lblAleatoriedade.Image = picMinus.Image
            pnAleatoriedade.Tag = "1"
            ' When expanded, the label drops below the header, next to the now-visible scale.
            Me.lblPValueAleatoriedade.Left = 35
            Me.lblPValueAleatoriedade.Top = 25
        End If
    End Sub

    Private Sub lblIndependencia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIndependencia.Click

        ' Same toggle as the first section, applied to this section's own panel, scale and label.
        If pnIndependencia.Tag = "1" Then
            pnIndependencia.Height = 25
            scaleIndependencia.Visible = False
            lblIndependencia.Image = picPlus.Image
            pnIndependencia.Tag = "0"
            Me.lblPValueIndependencia.Left = 355
            Me.lblPValueIndependencia.Top = 5
        Else
            pnIndependencia.Height = 80
            scaleIndependencia.Visible = True
            lblIndependencia.Image = picMinus.Image
            pnIndependencia.Tag = "1"
            Me.lblPValueIndependencia.Left = 35
            Me.lblPValueIndependencia.Top = 25
        End If

    End Sub

    Private Sub lblHomogeneidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHomogeneidade.Click

        If pnHomogeneidade.Tag = "1" Then
            pnHomogeneidade.Height = 25
            scaleHomogeneidade.Visible = False
            lblHomogeneidade.Image = picPlus.Image
            pnHomogeneidade.Tag = "0"
            Me.lblPValueHomogeneidade.Left = 355
            Me.lblPValueHomogeneidade.Top = 5
        Else
            pnHomogeneidade.Height = 80
            scaleHomogeneidade.Visible = True
            lblHomogeneidade.Image = picMinus.Image
            pnHomogeneidade.Tag = "1"
            Me.lblPValueHomogeneidade.Left = 35
            Me.lblPValueHomogeneidade.Top = 25
        End If

    End Sub

    Private Sub lblEstacionariedade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEstacionariedade.Click

        ' Only the controls differ here, so a layout change must be copied into all four handlers.
        If pnEstacionariedade.Tag = "1" Then
            pnEstacionariedade.Height = 25
            scaleEstacionariedade.Visible = False
            lblEstacionariedade.Image = picPlus.Image
            pnEstacionariedade.Tag = "0"
            Me.lblPValueEstacionariedade.Left = 355
            Me.lblPValueEstacionariedade.Top = 5
        Else
            pnEstacionariedade.Height = 80
            scaleEstacionariedade.Visible = True
            lblEstacionariedade.Image = picMinus.Image
            pnEstacionariedade.Tag = "1"
            Me.lblPValueEstacionariedade.Left = 35
            Me.lblPValueEstacionariedade.Top = 25
        End If

    End Sub

End Class
