' Assigns each member an integer value and, through a Description attribute, an image file name
' that can be read by reflection.
Imports System.ComponentModel

Friend Enum MyResourcesIcons As Integer

    ''' <summary>
    ''' Values run from 0 to 12 without gaps, and the file name may differ from the member name:
    ''' EliminarIconFlat gives btflat_eliminar_ativo.png.
    ''' </summary>
    <Description("add2.png")> add = 0

    <Description("Excel-icon32.png")> excelIcon = 1

    <Description("pesquisar.png")> Pesquisar = 2

    <Description("guardarGrandeInativo.png")> GuardarGrandeInativo = 3

    <Description("guardarGrandeAnimado.gif")> GuardarGrandeAnimado = 4

    <Description("guardarPequenoAnimado.gif")> GuardarPequenoAnimado = 5

    <Description("GuardarPequenoInativo.png")> GuardarPequenoInativo = 6

    <Description("btflat_eliminar_ativo.png")> EliminarIconFlat = 7

    <Description("ok.png")> LetraOk = 8

    <Description("sim.png")> LetraSim = 9

    <Description("nao.png")> LetraNao = 10

    <Description("email_por_enviar.png")> EmailPorEnviar = 11

    <Description("email_enviado.png")> EmailEnviado = 12

End Enum
