' Jobs 1 and 2: sign in and open the page, with the permission and contact rules they rest on.
Public Class AbrirTests
    <Fact>
    Public Sub Entrar_RechazaClaveErradaYAbreLaPaginaConClaveCorrecta()
        Dim s As Sitio = Sitio.Entrar("ana", "otra")
        Assert.Equal("Usuario o clave incorrectos.", s.Texto("lbl_mensaje"))
        Assert.False(s.Muestra("drpCliente"))
        s = Sitio.Entrar("ana")
        Assert.True(s.Muestra("drpCliente"))
    End Sub

    <Fact>
    Public Sub Abrir_MuestraEtiquetasYListasConAltaElegida()
        Dim s As Sitio = Sitio.Entrar("ana")
        Assert.Equal("Cliente:", s.Texto("lbl_cliente"))
        Assert.Equal("Motivo de servicio:", s.Texto("lbl_motivo"))
        Assert.Equal("Menú", s.Texto("hpl_menu"))
        Assert.Contains("Complete los campos obligatorios:", s.Html)
        ' Every client of the company, not the supplier nor the other company's.
        Assert.Equal({"1", "2", "3", "5"}, s.Opciones("drpCliente"))
        ' The first client starts chosen, with its branches and equipment.
        Assert.Equal({"1", "2"}, s.Opciones("drpSucursal"))
        Assert.Equal({"", "1"}, s.Opciones("drpEquipo"))
        Assert.Equal({"2", "1"}, s.Opciones("drpSubtipo"))
        Assert.Equal("2", s.Elegido("drpPrioridad"))
        Assert.Equal({"1", "3"}, s.Opciones("drpDepartamento"))
        Assert.Equal({"", "1", "2"}, s.Opciones("drpMotivoServicio"))
        Assert.True(s.Muestra("btnCrear"))
    End Sub

    <Fact>
    Public Sub Abrir_SinPermisoDeCrearNoMuestraElBoton()
        Assert.False(Sitio.Entrar("luis").Muestra("btnCrear"))
    End Sub

    <Fact>
    Public Sub Abrir_ContactoActivoDeUnClienteSoloVeEseClienteConSusSucursalesYEquipos()
        Dim s As Sitio = Sitio.Entrar("carla")
        Assert.Equal({"2"}, s.Opciones("drpCliente"))
        Assert.Equal({"3"}, s.Opciones("drpSucursal"))
        Assert.Equal({"", "3"}, s.Opciones("drpEquipo"))
        ' The search keeps to her clients: "Acme" matches, but her contact there is inactive.
        s.Enviar("", "rbl_buscar", "0", "txt_buscar", "Acme", "btn_buscar", "Buscar")
        Assert.Empty(s.Opciones("drpCliente"))
        ' So does the equipment search: "Compresor A1" is Acme's.
        s.Enviar("", "rbl_buscar", "1", "txt_buscar", "compresor", "btn_buscar", "Buscar")
        Assert.Equal({"", "3"}, s.Opciones("drpEquipo"))
    End Sub
End Class
