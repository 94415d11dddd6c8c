Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' What the tests of 008's screens share: the settings and user behind the licence check, the screens'
''' own members (ScreenTest's tests of 007 reach them here too), and the modal windows that open while an
''' action runs.
''' </summary>
Friend Module Dialogs

    Friend Sub SignIn()
        LORVAVEX.PROCNASA.GLOBAL.CONFIG = New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99("Lorvavex")
        LORVAVEX.PROCNASA.GLOBAL.CONFIG.Read()
        LORVAVEX.PROCNASA.GLOBAL.gUsuario = New LORVAVEX.PROCNASA.Classes.CLS_USUARIO With {.ID = 1, .Login = "prueba", .Nombre = "Usuario de prueba", .Iniciales = "UP", .Correo = "prueba@lorvavex.example"}
    End Sub

    ''' <summary>
    ''' A member (field or property, public or not) of a screen.
    ''' </summary>
    Friend Function Member(Of T)(ByVal target As Object, ByVal name As String) As T
        Const flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim type As Type = target.GetType()
        Do While type IsNot Nothing
            Dim p As PropertyInfo = type.GetProperty(name, flags Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(target), T)
            Dim f As FieldInfo = type.GetField(name, flags Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(target), T)
            type = type.BaseType
        Loop
        Throw New MissingMemberException(target.GetType().Name, name)
    End Function

    ''' <summary>
    ''' Raises a control's event as the user's input does (OnClick, OnKeyUp...).
    ''' </summary>
    Friend Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' The text of a message box (Mono's message window keeps it in a field).
    ''' </summary>
    Friend Function MessageText(ByVal dialog As Form) As String
        Dim f As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(f Is Nothing, dialog.Text, CStr(f.GetValue(dialog)))
    End Function

    ''' <summary>
    ''' Runs the action; each modal window that opens meanwhile is handed once to answer, which fills and
    ''' closes it (a message box is closed with its DialogResult). Returns the message boxes' texts.
    ''' </summary>
    Friend Function WithDialogs(ByVal act As Action, ByVal answer As Action(Of Form)) As List(Of String)
        Dim messages As New List(Of String)
        Dim seen As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso Not seen.Contains(f)).ToArray()
                        seen.Add(dialog)
                        If dialog.GetType().Name = "MessageBoxForm" Then messages.Add(MessageText(dialog))
                        ' Answered after the tick, so that a window the answer opens is seen by the next ticks.
                        Dim shown As Form = dialog
                        dialog.BeginInvoke(Sub() answer(shown))
                    Next
                End Sub
            timer.Start()
            act()
            Application.DoEvents()
        End Using
        Return messages
    End Function

End Module
