' Lets the user make a salesperson the manager ("encargado") of a point of sale, and lists or
' deletes these assignments in a grid. On load, LlenarPdeVs fills clnPdeVs and the company combo.
' LlenarEncargados then reads clnPdeVs, so it must run second. CargarLista fills the grid. Saving
' splits the combo texts back into database, trade name and salesperson key, and both saving and
' deleting reload the grid.
Imports System.Data.Odbc
Public Class frmEncargados
    ''' <summary>
    ''' Bare database names of the points of sale, 1-based as a VB Collection, in the same order as
    ''' the cmbEmpresas items.
    ''' </summary>
    Private clnPdeVs As New Collection

    Private Sub frmEncargados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        IniciarForm(Me)

        Dim cEfcts As New clsEfectos
        cEfcts.IniciaBoton(cmdGrabar, clsEfectos.TipoBoton.Grabar)

        Me.LlenarPdeVs()
        Me.LlenarEncargados()
        Me.CargarLista()

        cEfcts = Nothing
    End Sub

    Private Sub LlenarPdeVs()
        Dim rPDV As OdbcDataReader = Nothing
        Dim numPV As Byte

        ' Looks up numbered keys until one is missing. Str() puts a leading space before positive
        ' numbers, so the first key searched is "PDEV 1". numPV is a Byte, so counting past 255
        ' overflows.
        numPV = 1 : While AbrirConsulta(rPDV, "configuracion WHERE Dato = 'PDEV" & Str(numPV) & "' LIMIT 1", "Contenido", False)
            Dim sDBpv As String = rPDV(0)

            ' Stored before the trade name is appended, so the collection keeps only the database
            ' name.
            clnPdeVs.Add(sDBpv)
            If AbrirConsulta(rPDV, "generalseldazo.empresas WHERE BaseDeDatos = '" & Replace(sDBpv, "'", "''") & "' LIMIT 1", "NombreComercial", False) Then
                sDBpv += " - " + rPDV(0)
            End If
            cmbEmpresas.Items.Add(sDBpv)

            numPV += 1
        End While
        If cmbEmpresas.Items.Count = 0 Then
            jlMsgBox("No se han configurado las empresas para los puntos de venta", "Error", Nothing, MessageBoxIcon.Error)
        Else
            cmbEmpresas.SelectedIndex = 0
        End If

        rPDV = Nothing
    End Sub

    Private Sub LlenarEncargados()
        Dim res As Boolean
        Dim rVtas As OdbcDataReader = Nothing
        Dim rVend As OdbcDataReader = Nothing
        Dim iPV As Integer

        ' Only salespeople from the first database are offered, and each is kept only if its Clave
        ' also exists in every other database. For example, with pv1 and pv2, a key found in pv1
        ' but not in pv2 is skipped.
        If clnPdeVs.Count > 0 AndAlso AbrirConsulta(rVtas, clnPdeVs(1) + ".vendedores ORDER BY Clave", "Clave, Nombre", False) Then
            Do
                res = True
                For iPV = 2 To clnPdeVs.Count
                    If Not AbrirConsulta(rVend, clnPdeVs(iPV) + ".vendedores WHERE Clave = '" + Replace(rVtas(0).ToString(), "'", "''") + "' LIMIT 1", "*", False) Then
                        res = False
                        Exit For
                    End If
                Next
                If res Then
                    ' ChrW(160), a non-breaking space, ends the key so that cmdGrabar_Click can
                    ' cut the key out of the combo text.
                    cmbEncargados.Items.Add(rVtas(0) + ChrW(160) + "- " + rVtas(1))
                End If
            Loop While rVtas.Read
        End If

        rVtas = Nothing
        rVend = Nothing

        If cmbEncargados.Items.Count > 0 Then cmbEncargados.SelectedIndex = 0
    End Sub

    Private Sub CargarLista()
        ' The columns come out as Vendedor, point of sale and Id. Id at index 2 is hidden, but the
        ' delete handler reads it.
        If AbrirDataGrid(dtgLista, _
                "encargados ORDER BY Vendedor", _
                "Vendedor, CONCAT(PuntoDeVenta, ' - ', NombreComercial) AS 'Punto de vta.', Id", _
                Me.Name, True, False, 50 _
                ) Then dtgLista.Columns(2).Visible = False
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Dim rEnc As OdbcDataReader = Nothing
        Dim strMsgPregunta As String
        Dim sDBpv As String, sNomDBpv As String, sVendedor As String
        Dim iPos As Short

        strMsgPregunta = "¿Desea grabar al vendededor «" & cmbEncargados.Text & "»" + vbNewLine + _
                    " como encargado de «" & cmbEmpresas.Text & "»?"

        If SiOno(strMsgPregunta, "Confirme") Then
            sDBpv = cmbEmpresas.Text
            ' "pv1 - Tienda": iPos = 4, so the database is "pv1" and Mid from 7 gives "Tienda".
            ' Database names must contain no spaces; "pv1" alone, with no trade name, gives "".
            iPos = InStr(sDBpv, Space(1))
            ' With no space, the whole text is the database name. iPos then points past the end,
            ' so Mid returns "".
            If iPos = 0 Then iPos = Len(sDBpv) + 1
            sNomDBpv = Mid(sDBpv, iPos + 3)
            sDBpv = vbLeft(sDBpv, iPos - 1)

            sVendedor = cmbEncargados.Text
            iPos = InStr(sVendedor, ChrW(160))
            ' For example, "012" + ChrW(160) + "- Ana" leaves "012".
            sVendedor = vbLeft(sVendedor, iPos - 1)

            ' Only the point-of-sale fields are set before branching. Vendedor is added on insert
            ' alone, because an update matches the row by it.
            deBdD.AddNewEdit()
            deBdD.AgregaCampo("PuntoDeVenta", sDBpv, "'")
            deBdD.AgregaCampo("NombreComercial", sNomDBpv, "'")
            ' Each salesperson has at most one assignment here. An existing row is moved to the
            ' new point of sale instead of being duplicated.
            If AbrirConsulta(rEnc, "encargados WHERE Vendedor = '" & Replace(sVendedor, "'", "''") & "'", "Id", False) Then
                deBdD.ActualizarRegistro(cApp.cnnBdD, "encargados", "Id = " & rEnc(0).ToString)
            Else
                deBdD.AgregaCampo("Vendedor", sVendedor, "'")
                deBdD.AgregarRegistro(cApp.cnnBdD, "encargados")
            End If

            Me.CargarLista()
        End If

        rEnc = Nothing
    End Sub

    Private Sub dtgLista_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dtgLista.ColumnWidthChanged
        ' Column widths are saved under the form's name.
        GrabaTamañoColumnaDGV(Me.Name, dtgLista, e)
    End Sub

    Private Sub dtgLista_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtgLista.KeyUp
        If dtgLista.RowCount > 0 Then
            If e.KeyCode = Keys.Delete Then
                ' Cells 0, 1 and 2 follow the column order selected in CargarLista.
                Dim sVendedor As String = dtgLista.Item(0, dtgLista.CurrentRow.Index).Value
                Dim sPuntoDeVenta As String = dtgLista.Item(1, dtgLista.CurrentRow.Index).Value
                Dim idReg As Integer = dtgLista.Item(2, dtgLista.CurrentRow.Index).Value
                If SiOno(CambXXX("¿Está seguro de borrar al vendedor «XXX»", sVendedor) + vbNewLine + _
                                CambXXX("del punto de venta «XXX»?", sPuntoDeVenta), "Atención") Then
                    ' The row is deleted by its hidden Id, so only the selected assignment goes.
                    deBdD.EjecutarSQL(deBdD, "DELETE FROM encargados WHERE Id = " & idReg.ToString)
                    Me.CargarLista()
                End If
            End If
        End If
    End Sub
End Class
