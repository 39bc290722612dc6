' Lets the user pick point-of-sale and warehouse databases and a path setting, and saves the
' choices. On load, Leer fills each checklist with every server database whose name starts with
' "datos" and ticks those already stored in the configuracion table. The stored entries use
' numbered keys such as "PDEV 1" and "PDEV 2". Lookup and deletion walk these keys upward and stop
' at the first missing number. Grabar deletes the old run of keys, then rewrites the ticked items
' numbered from 1, so the keys stay contiguous.
Imports System.Data.Odbc
Imports pelmeDex
Imports System.Windows.Forms.Keys
Public Class frmConfiguracion
    Private Sub frmConfiguracion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lists are filled before IniciarForm runs, so it sees the finished items.
        Leer("PDEV", clbPdeVs)
        Leer("BODEGA", clbBodegas)

        Dim cEfectos As New clsEfectos
        Dim cINI As New DeINIs

        cEfectos.SubrayarControl(txtRuta, Label5)
        txtRuta.Text = cINI.LeeIni("Configuración", "RutaPZ", cApp.cElINI)

        IniciarForm(Me)
        cEfectos.IniciaBoton(btnGrabar, clsEfectos.TipoBoton.Grabar)
        cINI = Nothing : cEfectos = Nothing
    End Sub
    Private Sub cmbBdDs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        jlEnter(e, "¡")
    End Sub
    Private Sub txtRuta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRuta.GotFocus
        txtRuta.SelectAll()
    End Sub
    Private Sub txtRuta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRuta.KeyDown
        Teclas(e.KeyCode)
    End Sub
    Private Sub txtRuta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRuta.KeyPress
        jlEnter(e, "")
    End Sub
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Dim cRuta As String = txtRuta.Text
        Dim cINI As New DeINIs

        ' Collapses doubled backslashes, then doubles every one, e.g. "C:\\a\b" becomes "C:\a\b"
        ' and then "C:\\a\\b".
        cRuta = Replace(cRuta, "\\", "\")
        cRuta = Replace(cRuta, "\", "\\")
        cINI.EscribeIni("Configuración", "RutaPZ", txtRuta.Text, cApp.cElINI)

        ' Each list is saved under its own key prefix, so the two calls do not touch each other's
        ' rows.
        Grabar("PDEV", clbPdeVs)
        Grabar("BODEGA", clbBodegas)
        cINI = Nothing
        Close()
    End Sub
    ''' <summary>
    ''' Returns True when any numbered entry for Dato names BaseDD, ignoring case.
    ''' </summary>
    Private Function ExisteEnConf(ByVal Dato As String, ByVal BaseDD As String) As Boolean
        Dim drConfig As OdbcDataReader = Nothing
        Dim n As Byte = 1
        ExisteEnConf = False
        ' Str puts a leading space before a positive number, so n = 1 gives the key "PDEV 1"; the
        ' loop ends at the first missing number.
        While AbrirConsulta(drConfig, "configuracion WHERE Dato = '" & Dato & Str(n) & "' LIMIT 1", "Contenido", False)
            If drConfig(0).ToString.ToLower = BaseDD.ToLower Then ExisteEnConf = True : drConfig.Close() : Exit While
            n += 1
        End While
    End Function
    ''' <summary>
    ''' Adds one checklist item per matching database and ticks those already configured.
    ''' </summary>
    Private Sub Leer(ByVal laConfig As String, ByVal elCLbox As CheckedListBox)
        Dim Existe As Boolean
        Dim bdDat As OdbcDataReader
        Dim drBases As OdbcDataReader = Nothing
        bdDat = Nothing
        Dim cBdd As String = Nothing
        If AbrirBdD(True, False) Then
            deBdD.EjecutarConsulta(drBases, cApp.cnnBdD, "SHOW DATABASES")
            Do While drBases.Read
                ' The five-character prefix test is case-insensitive, so "Datos01" matches as
                ' well.
                If vbLeft(CStr(drBases(0)), 5).ToLower = "datos" Then
                    cBdd = CStr(drBases(0))
                    Existe = ExisteEnConf(laConfig, cBdd)
                    If AbrirConsulta(bdDat, cBdd & ".generales LIMIT 1", "NombreComercial", False) Then
                        ' The display text becomes "name   -   trade name"; Grabar later cuts it
                        ' back at the first space.
                        cBdd += "   -   " + bdDat(0)
                    End If
                    elCLbox.Items.Add(cBdd)
                    ' The item just added is the last one, so its index is Count - 1.
                    If Existe Then elCLbox.SetItemChecked(elCLbox.Items.Count - 1, True)
                End If
            Loop
            drBases.Close()
            If bdDat IsNot Nothing Then bdDat.Close()
        End If
    End Sub
    Private Sub Grabar(ByVal laConfig As String, ByVal elCLbox As CheckedListBox)
        Dim n, x As Byte
        Dim drConfig As OdbcDataReader = Nothing
        n = 1

        Dim inPos As Int16 = 0
        Dim stBaseDD As String = Nothing
        ' Deletes "PDEV 1", "PDEV 2" and so on until a number is missing; a gap leaves any later
        ' rows in place.
        While AbrirConsulta(drConfig, "configuracion WHERE Dato = '" & laConfig & Str(n) & "' LIMIT 1", "*", False)
            deBdD.EjecutarSQL(deBdD, "DELETE FROM configuracion WHERE Dato = '" & laConfig & Str(n) & "'", True)
            n += 1
        End While
        If elCLbox.CheckedItems.Count > 0 Then
            n = 1
            ' Ticked items are renumbered from 1 in list order, whatever numbers they had before.
            For x = 0 To elCLbox.CheckedItems.Count - 1
                stBaseDD = CStr(elCLbox.CheckedItems(x))

                ' The database name ends at the first space, before the "   -   " suffix added in
                ' Leer; an entry without the suffix is the bare name.
                inPos = InStr(stBaseDD, Microsoft.VisualBasic.Strings.Space(1))
                If inPos = 0 Then inPos = Len(stBaseDD) + 1

                If inPos > 0 Then
                    stBaseDD = vbLeft(stBaseDD, inPos - 1)
                    deBdD.IniciaDato(laConfig & Str(n), stBaseDD, "C", "Punto de venta " + n.ToString, cApp.cnnBdD, "configuracion")
                    n += 1
                Else
                    Continue For
                End If
            Next
        End If
    End Sub
End Class
