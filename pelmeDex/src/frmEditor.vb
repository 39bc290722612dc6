' Lets the user edit rich text in a form, optionally tied to a file. The caller sets
' pbArchivoAeditar before the form loads, Load reads that file into artEditor if it exists, and
' Aceptar writes the contents back to the same path. Toolbar buttons change the formatting of the
' current selection. After each change, and after any key release or click in the editor,
' RevisarTexto reads the selection's formatting back into the labels and highlights the active
' buttons. Both closing buttons hide the form rather than close it, so the caller can still read
' pbAceptado afterwards.
Imports System.Math
Public Class frmEditor

    '   Editor generica para el usuario
    '


    Dim prTabulador As Byte

    Public pbAceptado As Boolean = False '   Dice si el usuario acepto el texto o no
    ''' <summary>
    ''' Nothing and an empty string both mean no file, because the &lt;&gt; Nothing tests compare as
    ''' strings, so in either case nothing is loaded or saved.
    ''' </summary>
    Public pbArchivoAeditar As String = Nothing '    Archivo a editar



    ''' <summary>
    ''' Button clicks take focus away from the editor, so handlers give it back before refreshing
    ''' the toolbar state.
    ''' </summary>
    Private Sub TomarFocoYrevisar()

        artEditor.Focus()
        RevisarTexto()
    End Sub

    ''' <summary>
    ''' Resets the Tab width and the editor's base font, colors and bullet indent; Load runs it
    ''' before reading the file.
    ''' </summary>
    Private Sub PorDefecto()
        prTabulador = 10

        With artEditor
            .Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            .ForeColor = ColorTranslator.FromWin32(ColorTranslator.ToWin32(Color.Black))
            .BackColor = ColorTranslator.FromWin32(ColorTranslator.ToWin32(Color.White))
            ' Indent in pixels between a bullet and its text.
            .BulletIndent = 15
        End With
    End Sub
    Private Sub frmEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PorDefecto()

        With ToolTips
            .SetToolTip(btnAceptar, "Acepta el texto editado, y cierra la ventana de edición")
            .SetToolTip(btnCancelar, "Cancela la edición del texto, y cierra la ventana")
            .SetToolTip(lblColor, "Ejemplo de color de fondo y fuente")
            .SetToolTip(btnDibujo, "Programa de dibujo de Windows")
            .SetToolTip(btnMapa, "Mapa de caracteres")
            .SetToolTip(btnFuente, "Cambiar fuente, tamaño y color del texto")
            .SetToolTip(btnColor, "Modificar el color del fondo del texto seleccionado")
            .SetToolTip(btnAlCen, "Alineación CENTRADA de párrafo")
            .SetToolTip(btnAlDer, "Alineación DERECHA de párrafo")
            .SetToolTip(btnAlIzq, "Alineación IZQUIERDA de párrafo")
            .SetToolTip(btnAlJus, "Alineación JUSTIFICADA de párrafo")
            .SetToolTip(btnCursiva, "Estilo CURSIVA o ITÁLICA para el texto")
            .SetToolTip(btnDeshacer, "Deshacer acciones")
            .SetToolTip(btnNegrita, "Estillo NEGRITA para el texto")
            .SetToolTip(btnRehacer, "Rehacer acciones (las que sean posibles de...)")
            .SetToolTip(btnSubrayado, "Estilo SUBRAYADO para el texto")
            .SetToolTip(btnTachado, "Estilo TACHADO para el texto")
            .SetToolTip(btnViñeta, "Viñetas o listas baleadas")

        End With


        ' The file is read only when the path names an existing file; otherwise the editor starts
        ' empty and Aceptar will create the file. LoadFile with just a path expects RTF content.
        If pbArchivoAeditar <> Nothing Then
            If System.IO.File.Exists(pbArchivoAeditar) = True Then
                artEditor.LoadFile(pbArchivoAeditar)
            End If
        End If

        ' Puts the caret in the editor and shows the formatting found there.
        TomarFocoYrevisar()

    End Sub

    ''' <summary>
    ''' Tab arrives as character 9, which equals Keys.Tab. It is swallowed and replaced by
    ''' prTabulador spaces sent as keystrokes, so with the default of 10 one Tab inserts ten spaces.
    ''' </summary>
    Private Sub artEditor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles artEditor.KeyPress
        If Asc(e.KeyChar) = Keys.Tab Then
            SendKeys.Send(Space(prTabulador)) : e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Mirrors the selection's font name, size, colors, styles, bullet and alignment in the
    ''' toolbar. A toggle lit PeachPuff means the style is on; otherwise it takes btnColor's
    ''' background as the neutral color.
    ''' </summary>
    Private Sub RevisarTexto()
        '  Acá leemos las propiedades del texto que está seleccionado
        Dim lEr As Exception
        With artEditor
            ' When the selection mixes fonts, SelectionFont is Nothing and the first access
            ' throws, so the catch leaves every label and button as it was.
            Try
                lblFuente.Text = .SelectionFont.Name
                lblTam.Text = .SelectionFont.Size
                lblColor.ForeColor = .SelectionColor
                lblColor.BackColor = .SelectionBackColor

                btnNegrita.BackColor = IIf(.SelectionFont.Bold = True, Color.PeachPuff, btnColor.BackColor)
                btnCursiva.BackColor = IIf(.SelectionFont.Italic = True, Color.PeachPuff, btnColor.BackColor)
                btnSubrayado.BackColor = IIf(.SelectionFont.Underline = True, Color.PeachPuff, btnColor.BackColor)
                btnTachado.BackColor = IIf(.SelectionFont.Strikeout = True, Color.PeachPuff, btnColor.BackColor)
                btnViñeta.BackColor = IIf(.SelectionBullet = True, Color.PeachPuff, btnColor.BackColor)

                ' Justified alignment gets no highlight; only the three HorizontalAlignment values
                ' are checked.
                btnAlIzq.BackColor = IIf(.SelectionAlignment = HorizontalAlignment.Left, Color.PeachPuff, btnColor.BackColor)
                btnAlCen.BackColor = IIf(.SelectionAlignment = HorizontalAlignment.Center, Color.PeachPuff, btnColor.BackColor)
                btnAlDer.BackColor = IIf(.SelectionAlignment = HorizontalAlignment.Right, Color.PeachPuff, btnColor.BackColor)


            Catch lEr
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Refreshing on key release covers both typing and caret moves made with the arrow keys.
    ''' </summary>
    Private Sub artEditor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles artEditor.KeyUp

        RevisarTexto()

    End Sub

    Private Sub artEditor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles artEditor.MouseClick
        RevisarTexto()

    End Sub

    Private Sub artEditor_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles artEditor.MouseDoubleClick
        RevisarTexto()

    End Sub

    Private Sub btnDeshacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeshacer.Click

        Me.artEditor.Undo()
        TomarFocoYrevisar()
    End Sub

    Private Sub btnRehacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRehacer.Click

        Me.artEditor.Redo()
        TomarFocoYrevisar()

    End Sub

    ''' <summary>
    ''' Each Estilo helper adds one style flag to the caller's variable through ByRef. ElEstilo
    ''' calls each helper at most once, so adding never sets a bit twice.
    ''' </summary>
    Private Sub EstiloCursiva(ByRef inDelEstilo As FontStyle)

        inDelEstilo = CType(inDelEstilo + FontStyle.Italic, FontStyle)
    End Sub
    Private Sub EstiloNegrita(ByRef inDelEstilo As FontStyle)

        inDelEstilo = CType(inDelEstilo + FontStyle.Bold, FontStyle)
    End Sub
    Private Sub EstiloSubrayado(ByRef inDelEstilo As System.Drawing.FontStyle)

        inDelEstilo = CType(inDelEstilo + FontStyle.Underline, FontStyle)
    End Sub
    Private Sub EstiloTachado(ByRef inDelEstilo As System.Drawing.FontStyle)

        inDelEstilo = CType(inDelEstilo + FontStyle.Strikeout, FontStyle)
    End Sub
    ''' <summary>
    ''' Toggles the requested style and keeps the others: it starts from Regular and adds each style
    ''' that should end up on. Example: with a Bold Italic selection and Estilo = Bold, Bold is on
    ''' so it is not added, Italic is kept, and the new font is Italic only, with the same name and
    ''' size.
    ''' </summary>
    Private Sub ElEstilo(ByVal Estilo As System.Drawing.FontStyle)

        Dim NvoEstilo As FontStyle = FontStyle.Regular
        Dim suFuente As Font = Me.artEditor.SelectionFont
        ' Nothing when the selection spans several fonts; nothing is changed then.
        If suFuente Is Nothing Then Exit Sub
        With suFuente
            If Estilo = FontStyle.Bold Then
                If .Bold = False Then EstiloNegrita(NvoEstilo)
            Else
                If .Bold = True Then EstiloNegrita(NvoEstilo)

            End If
            If Estilo = FontStyle.Italic Then
                If .Italic = False Then EstiloCursiva(NvoEstilo)
            Else
                If .Italic = True Then EstiloCursiva(NvoEstilo)

            End If
            If Estilo = FontStyle.Strikeout Then
                If .Strikeout = False Then EstiloTachado(NvoEstilo)
            Else
                If .Strikeout = True Then EstiloTachado(NvoEstilo)

            End If
            If Estilo = FontStyle.Underline Then
                If .Underline = False Then EstiloSubrayado(NvoEstilo)
            Else
                If .Underline = True Then EstiloSubrayado(NvoEstilo)

            End If
            ' Font objects can't be modified, so the selection gets a new Font built from the old
            ' name and size.
            Me.artEditor.SelectionFont = New System.Drawing.Font(.Name, .Size, NvoEstilo)
        End With

    End Sub

    Private Sub btnNegrita_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNegrita.Click

        ElEstilo(FontStyle.Bold)

        TomarFocoYrevisar()

    End Sub

    Private Sub btnCursiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCursiva.Click

        ElEstilo(FontStyle.Italic)
        TomarFocoYrevisar()


    End Sub

    Private Sub btnTachado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTachado.Click

        ElEstilo(FontStyle.Strikeout)

        TomarFocoYrevisar()

    End Sub

    Private Sub btnSubrayado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubrayado.Click
        ElEstilo(FontStyle.Underline)

        TomarFocoYrevisar()

    End Sub

    ''' <summary>
    ''' Toggles bullets based on the selection's current state.
    ''' </summary>
    Private Sub btnViñeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViñeta.Click

        Me.artEditor.SelectionBullet = Not Me.artEditor.SelectionBullet

        TomarFocoYrevisar()


    End Sub


    ''' <summary>
    ''' Second KeyPress handler for the same editor; the Handled check keeps a Tab already replaced
    ''' by spaces from being expanded again.
    ''' </summary>
    Private Sub AdvRTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles artEditor.KeyPress
        If Asc(e.KeyChar) = Keys.Tab AndAlso Not e.Handled Then
            SendKeys.Send(Space(prTabulador)) : e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' These handlers repeat the artEditor ones, so each key release or click refreshes the toolbar
    ''' twice with the same result.
    ''' </summary>
    Private Sub AdvRTB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles artEditor.KeyUp
        RevisarTexto()
    End Sub

    Private Sub AdvRTB_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles artEditor.MouseClick
        RevisarTexto()
    End Sub

    Private Sub AdvRTB_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles artEditor.MouseDoubleClick
        RevisarTexto()
    End Sub

    Private Sub btnAlIzq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlIzq.Click

        Me.artEditor.SelectionAlignment = HorizontalAlignment.Left
        TomarFocoYrevisar()

    End Sub

    Private Sub btnAlCen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlCen.Click

        Me.artEditor.SelectionAlignment = HorizontalAlignment.Center
        TomarFocoYrevisar()

    End Sub

    Private Sub btnAlDer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlDer.Click

        Me.artEditor.SelectionAlignment = HorizontalAlignment.Right
        TomarFocoYrevisar()

    End Sub

    Private Sub btnAlJus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlJus.Click
        ' No está implementado
    End Sub


    ''' <summary>
    ''' The dialog starts from the editor's base font but the selection's color; on OK both are
    ''' applied to the selection only. The toolbar is not refreshed here, so the labels catch up on
    ''' the next key or click.
    ''' </summary>
    Private Sub btnFuente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFuente.Click
        With FontDialogo
            .AllowSimulations = True
            .Color = artEditor.SelectionColor
            .Font = artEditor.Font
            .ShowColor = True

            If .ShowDialog <> DialogResult.Cancel Then
                Me.artEditor.SelectionColor = FontDialogo.Color
                Me.artEditor.SelectionFont = FontDialogo.Font
            End If

        End With

        Me.artEditor.Focus()


    End Sub

    ''' <summary>
    ''' The chosen background color goes to the selection and is also shown in lblColor.
    ''' </summary>
    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click

        With ColorDialogo
            .AllowFullOpen = True


            If .ShowDialog <> DialogResult.Cancel Then
                lblColor.BackColor = ColorDialogo.Color
                artEditor.SelectionBackColor = lblColor.BackColor
            End If

        End With

        Me.artEditor.Focus()


    End Sub

    ''' <summary>
    ''' Shell starts the system tool by name and returns at once; the process id it returns is not
    ''' kept.
    ''' </summary>
    Private Sub btnMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapa.Click
        Shell("charmap", AppWinStyle.NormalFocus)
        Me.artEditor.Focus()
    End Sub

    Private Sub btnDibujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDibujo.Click
        Shell("mspaint", AppWinStyle.NormalFocus)
        Me.artEditor.Focus()
    End Sub

    ''' <summary>
    ''' Hide instead of Close keeps the form and its text alive for the caller, which tells the
    ''' outcome apart through pbAceptado.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        pbAceptado = False
        Me.Hide()
    End Sub


    ''' <summary>
    ''' With a file path set, SaveFile writes the editor's contents as RTF, creating or overwriting
    ''' the file, before acceptance is flagged.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        If pbArchivoAeditar <> Nothing Then
            Me.artEditor.SaveFile(pbArchivoAeditar)
        End If

        pbAceptado = True
        Me.Hide()

    End Sub
End Class
