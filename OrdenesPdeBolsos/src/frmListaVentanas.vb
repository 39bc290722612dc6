''' <summary>
''' Pops up a list of the other open windows, excluding itself and the dashboard. On load it adds
''' one auto-sized label per form caption, stacks them top to bottom, sizes itself to the widest
''' label and places itself above the dashboard's status bar. Clicking a label restores and raises
''' the matching form, and losing focus closes the list.
''' </summary>
Public Class frmListaVentanas

    Private Sub frmListaVentanas_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        Me.Close()

    End Sub

    Private Sub frmListaVentanas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim oFormulario As Form
        Dim mnMaxAnchura As Int16 = 0
        Dim mnAltura As Int16
        Dim mnIndice As Int32

        For Each oFormulario In Application.OpenForms

            ' Names are compared in lower case, so casing differences in either form name are
            ' still skipped.
            If oFormulario.Name.ToLower = "frmlistaventanas" Or oFormulario.Name.ToLower = "menudashboard" Then
                Continue For
            End If

            ' The array's current length is the next free index, so each pass grows it by exactly
            ' one label.
            mnIndice = mEtiquetas.Length()

            ReDim Preserve Me.mEtiquetas(mnIndice)

            mEtiquetas(mnIndice) = New Label

            With mEtiquetas(mnIndice)
                Me.Controls.Add(mEtiquetas(mnIndice))
                .AutoSize = True
                .Left = 10
                .Text = oFormulario.Text

                If mnIndice = 0 Then
                    .Top = .Height - 3
                Else
                    .Top = mnAltura
                End If

                ' The next label starts 6 pixels below this one, and the final value also becomes
                ' the form height.
                mnAltura = .Top + .Height + 6
                .Visible = True

                If .Width > mnMaxAnchura Then
                    mnMaxAnchura = .Width
                End If

                AddHandler .Click, AddressOf EtiquetaClick
            End With

        Next

        ' A zero width means no label was added, so the empty list beeps and closes instead of
        ' showing.
        If mnMaxAnchura = 0 Then
            Beep()
            Me.Close()
        Else
            Me.Width = 10 + mnMaxAnchura + 10
            Me.Height = mnAltura
        End If

        Me.Top = MenuDashBoard.Height - MenuDashBoard.BarraDeEstado.Height - Me.Height - 3
    End Sub

    Private mEtiquetas() As Label = New Label() {}

    Private Sub EtiquetaClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oFormulario As Form

        For Each oFormulario In Application.OpenForms
            ' Captions are compared case-insensitively. If two forms share a caption, only the
            ' first one found in OpenForms is raised.
            If oFormulario.Text.ToLower = sender.text.ToString.ToLower Then
                If oFormulario.WindowState = FormWindowState.Minimized Then
                    oFormulario.WindowState = FormWindowState.Normal
                End If
                oFormulario.BringToFront()
                Return
            End If
        Next


    End Sub

End Class
