Imports samm_logica

' Jobs 3 to 7: choosing a client, branch, equipment or reason, and searching.
Public Class ElegirTests
    <Fact>
    Public Sub ElegirClienteYSucursal_CarganSucursalesYEquipos()
        ' Client 2 has a single branch, which starts chosen, so its equipment is already listed.
        Dim s As Sitio = Sitio.ConCliente("2")
        Assert.Equal({"3"}, s.Opciones("drpSucursal"))
        Assert.Equal({"", "3"}, s.Opciones("drpEquipo"))
        s.Enviar("drpCliente", "drpCliente", "1")
        ' The equipment list follows the branch: switching to branch 2 of client 1 lists only that
        ' branch's equipment.
        s.Enviar("drpSucursal", "drpSucursal", "2")
        Assert.Equal({"", "2"}, s.Opciones("drpEquipo"))
    End Sub

    <Fact>
    Public Sub Buscar_FiltraClientesOEquiposDeLaEmpresa()
        Dim s As Sitio = Sitio.Entrar("ana")
        ' The apostrophe checks that search text with a quote still finds the client.
        s.Enviar("", "rbl_buscar", "0", "txt_buscar", "O'B", "btn_buscar", "Buscar")
        Assert.Equal({"3"}, s.Opciones("drpCliente"))
        s.Enviar("", "rbl_buscar", "1", "txt_buscar", "compresor", "btn_buscar", "Buscar")
        Assert.Equal({"", "1", "3"}, s.Opciones("drpEquipo"))
    End Sub

    <Fact>
    Public Sub ElegirEquipo_ReduceClientesRecargaSucursalesYMuestraIconos()
        Dim s As Sitio = Sitio.Entrar("ana")
        s.Enviar("", "rbl_buscar", "1", "txt_buscar", "compresor", "btn_buscar", "Buscar")
        ' Choosing equipment narrows the client list to its owner and reloads that client's
        ' branches.
        s.Enviar("drpEquipo", "drpEquipo", "1")
        Assert.Equal({"1"}, s.Opciones("drpCliente"))
        Assert.Equal({"1", "2"}, s.Opciones("drpSucursal"))
        Assert.True(s.Muestra("img_contrato") And s.Muestra("img_garantia"))
        ' The placeholder changes nothing.
        s.Enviar("drpEquipo", "drpEquipo", "")
        Assert.True(s.Muestra("img_contrato") And s.Muestra("img_garantia"))
        ' Out of contract, and past its warranty hours.
        s.Enviar("drpEquipo", "drpEquipo", "3")
        Assert.Equal({"2"}, s.Opciones("drpCliente"))
        Assert.False(s.Muestra("img_contrato") Or s.Muestra("img_garantia"))
    End Sub

    <Fact>
    Public Sub ElegirMotivo_LlenaObservaciones()
        Dim s As Sitio = Sitio.Entrar("ana")
        s.Enviar("drpMotivoServicio", "drpMotivoServicio", "2")
        Assert.Equal("El equipo hace ruido al operar.", s.Texto("txtMotivo").Trim())
        s.Enviar("drpMotivoServicio", "drpMotivoServicio", "")
        Assert.Equal("El equipo hace ruido al operar.", s.Texto("txtMotivo").Trim())
    End Sub

    <Fact>
    Public Sub GarantiaDistribuidor_PorFechaHorasYCancelacion()
        Dim futuro As Date = Today.AddDays(1)
        ' 500 hours against a 500-hour warranty still counts as in warranty, because only a
        ' reading above the limit ends it.
        Assert.True(Equipo.f_bln_enGarantiaDistribuidor(futuro, True, 500, 500, "N"))
        Assert.False(Equipo.f_bln_enGarantiaDistribuidor(Today.AddDays(-1), False, 0, 0, "N"))
        Assert.False(Equipo.f_bln_enGarantiaDistribuidor(futuro, True, 501, 500, "N"))
        ' With the hour meter off, 501 hours do not matter.
        Assert.True(Equipo.f_bln_enGarantiaDistribuidor(futuro, False, 501, 500, "N"))
        ' "S" ends the warranty even before its date.
        Assert.False(Equipo.f_bln_enGarantiaDistribuidor(futuro, False, 0, 0, "S"))
    End Sub

    <Fact>
    Public Sub Contrato_VigenteHastaSuVencimiento()
        ' Id 0 loads nothing, so the contract date stays at Date's default and is in the past. The
        ' -1 user is only stored.
        Dim objEquipo As New samm_datos.equ_equipo(0, -1)
        Assert.False(Equipo.f_bln_enContrato(objEquipo))
        ' The contract still holds on its expiry day, because the check is >= Today.
        objEquipo.a_dat_vencimientoContrato_ff = Today
        Assert.True(Equipo.f_bln_enContrato(objEquipo))
    End Sub
End Class
