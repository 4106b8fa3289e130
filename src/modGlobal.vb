Imports System.Collections.Specialized
Module modGlobal
    Public strRutaConfigXML As String = ""
    Public strRutaInicioApp As String = ""
    Public strRutaROMs As String = ""
    Public intDelay As Integer
    Public datosTiposROM As StringCollection
    Public datosKeysInyectores As StringCollection
    Public datosValuesInyectores As StringCollection
    Public bFormLoading As Boolean = False
    ''' <summary>
    ''' Indexed by injector position; column 0 is the type, column 1 is the target bin or Nothing.
    ''' Starts as a 1x1 array rather than Nothing, though its single element is Nothing.
    ''' </summary>
    Public TiposInyectores(,) As String = New String(0, 0) {}
End Module
