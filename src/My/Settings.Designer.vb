Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("PelteBex ver: REV 002 / REL 012")>  _
        Public ReadOnly Property Version() As String
            Get
                Return CType(Me("Version"),String)
            End Get
        End Property
    End Class
End Namespace

Module Register

  'To register
  Public Sub Register(ByVal Name As String, ByVal Handle As IntPtr)
     RegisterServer(Handle, Name, True)
  End Sub

  'To UnRegister
  Private Sub UnRegister(ByVal Name As String, ByVal Handle As IntPtr)
     RegisterServer(Handle, Name, False)
  End Sub

  Private Const ERROR_SUCCESS As Integer = 0

  Public Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" _
  (ByVal lpLibFileName As String) As IntPtr

  Private Declare Function FreeLibrary Lib "kernel32" _
    (ByVal hLibModule As IntPtr) As Long

  Public Declare Function GetProcAddress Lib "kernel32" _
  (ByVal hModule As IntPtr, ByVal lpProcName As String) As IntPtr

Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" ( _
ByVal lpPrevWndFunc As IntPtr, _
ByVal hWnd As IntPtr, _
ByVal Msg As Integer, _
ByVal wParam As IntPtr, _
ByVal lParam As IntPtr _
) As Integer

  Public Function RegisterServer(ByVal hWnd As IntPtr, _
ByVal DllServerPath As String, _
ByVal bRegister As Boolean) As Boolean

     Dim hInst As IntPtr
     Dim cAddress As IntPtr
     Dim ModuleSucceeded As Boolean

     On Error Resume Next

     'Get the address of the routine that does the work

     hInst = LoadLibrary(DllServerPath)

     If bRegister Then
        cAddress = GetProcAddress(hInst, "DllRegisterServer")
     Else
        cAddress = GetProcAddress(hInst, "DllUnregisterServer")
     End If

     ' Call it
     ' A library that did not load, or lacks the routine, gives a zero handle or address.
     ModuleSucceeded = hInst <> IntPtr.Zero AndAlso cAddress <> IntPtr.Zero AndAlso (CallWindowProc(cAddress, hWnd, 0, IntPtr.Zero, IntPtr.Zero) = ERROR_SUCCESS)
     FreeLibrary(hInst)
     RegisterServer = ModuleSucceeded
  End Function
End Module

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.PelteBex.My.MySettings
            Get
                Return Global.PelteBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
