Option Compare Text
Option Explicit On 'introduccion de variables explicita
Option Strict On 'protege las conversiones implicitas de tipos de datos
Option Infer Off 'introduccion de tipos de datos incorrecta
Imports Microsoft.VisualBasic
#Const Webservice = False

Public Class clsLicencia
  Private _Nombre As String
  Private _NoSerie As String
	Public Sub New()
	End Sub
	Public Sub New(ByVal Nombre As String)
		_Nombre = Nombre
	End Sub
	Public Sub New(ByVal Nombre As String, ByVal NoSerie As String)
		_Nombre = Nombre
		_NoSerie = NoSerie
	End Sub
	Public Property Nombre() As String
		Get
			Return _Nombre
		End Get
		Set(ByVal value As String)
			_Nombre = value
		End Set
	End Property
  Public Property NoSerie() As String
    Get
      Return _NoSerie
    End Get
    Set(ByVal value As String)
      _NoSerie = value
    End Set
  End Property
  ''' <summary>
  ''' Regenerates the serial from the name, overwriting the stored one, then compares it with the
  ''' value held before the call. An empty or Nothing name returns False and leaves the stored
  ''' serial unchanged.
  ''' </summary>
  Public Function EsValida() As Boolean
    Dim NoSerieLeido As String = _NoSerie
    Call GeneraNoSerie()
    If _Nombre = "" Then Return False
    Return _NoSerie = NoSerieLeido
  End Function
  ''' <summary>
  ''' Compares the given serial with one regenerated from the name. With an empty name no
  ''' regeneration happens, so the comparison is against whatever serial was already held.
  ''' </summary>
  Public Function EsValida(ByVal NoSerie As String) As Boolean
    Call GeneraNoSerie()
    Return CBool(_NoSerie = NoSerie)
  End Function
  ''' <summary>
  ''' Each of the eight sums adds, over every character, its code masked to one bit plus the
  ''' character's index; the last digit of each sum forms the serial. For "AB" (65, 66) the sums are
  ''' 2, 3, 1, 1, 1, 1, 129, 1, giving "23111191".
  ''' </summary>
  Public Sub GeneraNoSerie()
    Dim intLargo As Integer, intPaso As Integer
    Dim larValorAscii(0 To 8) As Long, strNoSerie As String

    If _Nombre = "" Then Exit Sub

    For intPaso = 0 To 7
      larValorAscii(intPaso) = 0
    Next

    For intLargo = 0 To Me._Nombre.Length - 1
      ' Calcula el valor ASCII
            For intPaso = 0 To 7 'bits
                larValorAscii(intPaso) = larValorAscii(intPaso) + ((Asc(Me._Nombre.Substring(intLargo, 1)) And CLng(2 ^ intPaso)) + intLargo)
            Next
    Next intLargo
    strNoSerie = ""
    For intPaso = 0 To 7
      strNoSerie = strNoSerie & Microsoft.VisualBasic.Right(larValorAscii(intPaso).ToString, 1)
    Next intPaso
    _NoSerie = strNoSerie
  End Sub
  Public Sub LeeParametros()
    'Leer el valor de la licencia en el Registro
    Try
            ' A missing value comes back as Nothing, and any exception is swallowed, so the fields
            ' keep whatever was set before the failure.
            Me._Nombre = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "Nombre", Nothing))
            Me._NoSerie = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\QS_SQLBk", "NoSerie", Nothing))
    Catch ex As Exception

    End Try

  End Sub
End Class
