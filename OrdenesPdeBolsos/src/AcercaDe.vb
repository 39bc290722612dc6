' Fills an About dialog with the application's assembly information and then a change log built
' entry by entry. AgregaNovedades drives the log: each HacerCadena call collects one note into the
' prTexto field, and the next Agregale call writes those notes under a date-and-version heading in
' rtbDescripcion, then clears the buffer. The notes for an entry therefore have to come before the
' Agregale call that writes them.
Imports System.IO

Public NotInheritable Class AcercaDe

    ''' <summary>
    ''' Collects the notes for the entry being built. It starts empty, HacerCadena adds to it, and
    ''' Agregale empties it after writing it out.
    ''' </summary>
    Dim prTexto As String = Space(0)

    ''' <summary>
    ''' The title uses Info.Title when it is not empty. Otherwise it uses the assembly name without
    ''' its extension. The change log is added last, so it follows the description that
    ''' rtbDescripcion already holds.
    ''' </summary>
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configure el cuadro de diálogo para que muestre la información de ensamblado
        Me.Text = String.Format("Acerca de {0}", If(My.Application.Info.Title <> Space(0),
                                                    My.Application.Info.Title,
                                                    Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)))
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Versión {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        ' This assignment replaces any earlier text and ends with a line break, so the first log
        ' heading starts on a new line.
        Me.rtbDescripcion.Text = String.Format("«{0}»", My.Application.Info.Description) & vbCrLf

        AgregaNovedades()
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns one note into a paragraph. "Cambios" becomes "Cambios." and then two line breaks. A
    ''' note that already ends in a period gets no second one.
    ''' </summary>
    Private Sub HacerCadena(Textito As String)
        ' Right on an empty note returns an empty string, so even an empty note gets a period.
        If Microsoft.VisualBasic.Right(Textito, 1) <> "." Then Textito &= "."
        Textito &= vbCrLf & vbCrLf
        ' A buffer holding only whitespace counts as empty and is overwritten instead of extended.
        If prTexto.Trim = Space(0) Then
            prTexto = Textito
        Else
            prTexto &= Textito
        End If
    End Sub
    ''' <summary>
    ''' Each call adds a line break, the date in the format held by cApp.cFormatoFechaLe, " - ", the
    ''' version, ": " and then the buffered notes. If nothing was buffered, the heading still
    ''' appears with an empty body.
    ''' </summary>
    Private Sub Agregale(Fecha As Date, Version As String)
        With rtbDescripcion
            .Text &=
                  vbCrLf & Format(Fecha, cApp.cFormatoFechaLe) & " - " & Version & ": " & prTexto
            ' Clearing the buffer here keeps the notes from one entry out of the next.
            prTexto = Space(0)
        End With
    End Sub
    ''' <summary>
    ''' Entries are written newest first, so the text box shows them in that order. Two entries may
    ''' share a date but differ in version.
    ''' </summary>
    Private Sub AgregaNovedades()
        HacerCadena("Correcciones a las consultas de la bitácora de tareas y de pendientes en formato «Post it»; algunos filtros de fechas tenían error")
        HacerCadena("En la Dll principal se modificó el formulario de ingreso del usuario")
        ' DateValue parses each string with the current culture's rules, so the month
        ' abbreviations must be ones that culture recognizes.
        Agregale(Microsoft.VisualBasic.DateValue("14-ene-2020"), "3.0.1.4")

        HacerCadena("Comenzando con otros cambios en la imagen general, con un concepto minimalista y web (hasta donde sea conveniente y posible")
        Agregale(Microsoft.VisualBasic.DateValue("03-ene-2020"), "3.0.0.2")

        HacerCadena("Se cambió el modo de conexión para las consultas, ya no se abre conexión SI NO ES NECESARIO")
        Agregale(Microsoft.VisualBasic.DateValue("31-dic-2019"), "3.0.0.1")

        HacerCadena("Cambio de presentación del programa, estilo «dashboard»: menú lateral a la izquierda, y en la restante área de trabajo se abren los diferentes formularios, abarcándola por completo.")
        Agregale(Microsoft.VisualBasic.DateValue("23-sep-2019"), "3.0.0.0")

        HacerCadena("En las consultas de pendientes, el recuadro de las respuestas muestra los textos de cada respuesta en colores alternados")
        Agregale(Microsoft.VisualBasic.DateValue("13-sep-2018"), "2.1.2.0")

        HacerCadena("Al registrar pendiente, si alguna de las ventanas de consulta está abierta, se refresca la consulta")
        Agregale(Microsoft.VisualBasic.DateValue("09-sep-2018"), "2.1.1.0")

        HacerCadena("Cambios a la manera de cargar e iniciar el programa")
        HacerCadena("El usuario determina si usa formato de ventanas normales de Windows, o estilo «austero»")
        HacerCadena("La verificación de las tablas se efectúa de acuerdo a la versión del programa")
        HacerCadena("Acceso para modificar la prioridad de un pendiente (en la consulta del tipo «Post It»)")
        HacerCadena("Nuevo filtro para consultas (en la consulta del tipo «Post It»): por fechas de finalización")
        Agregale(Microsoft.VisualBasic.DateValue("09-sep-2018"), "2.1.0.0")

        HacerCadena("Al entrar a las ventanas de consulta de pendientes, por defecto queda el usuario actual, en el filtro")
        Agregale(Microsoft.VisualBasic.DateValue("21-ago-2018"), "1.3.0.9")

        HacerCadena("Se creó la opción «Acerca de», para la descripción del programa, y la lista de las diferentes versiones y características.")
        HacerCadena("En la ventana «Desglose del pendiente», al finalizar uno, o reasignarlo a otro usuario se refresca la búsqueda en la consulta")
        Agregale(Microsoft.VisualBasic.DateValue("31-jul-2018"), "1.3.0.7")

        HacerCadena("Se creó la modalidad para consulta de pendientes en formato 'Post it'")
        HacerCadena("El menú «Consultar pendientes» se dividió en dos opciones: «Formato de lista» y «Formato 'Post it'».")
        HacerCadena("Se creó un registro de usuarios: al iniciar el programa, y también al finalizarlo, se graban las fechas y horas de esos eventos")
        HacerCadena("El registro de ingresos de usuarios podrá usarse para ver quiénes tienen en uso el programa para una próxima función de charla o 'chat' entre usuarios")
        Agregale(Microsoft.VisualBasic.DateValue("21-jul-2018"), "1.3.0.6")

        HacerCadena("Inicio del programa, en sus versiones preliberadas")
        HacerCadena("No se llevaba registro de versiones y novedades incluídas")
        Agregale(Microsoft.VisualBasic.DateValue("01-jul-2018"), "1.0.0.0")
    End Sub


End Class
