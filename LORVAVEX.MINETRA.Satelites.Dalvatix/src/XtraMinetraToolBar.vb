' Connects a DevExpress toolbar's button clicks to routines on Funciones, one handler per button.
' The calculator, calendar, messages and password buttons each make a single call to the matching
' routine. The messages and password buttons also pass gUsuario, so the value it holds at the
' moment of the click decides which user they act for.
Imports LORVAVEX.PROCNASA
Public Class XtraMinetraToolBar

    Private Sub XtraMinetraToolBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub bbtnAyuda_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAyuda.ItemClick

    End Sub

    Private Sub bbtnCalculadora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCalculadora.ItemClick
        ' Takes no user argument, unlike the messages and password buttons.
        Funciones.Calculadora_()
    End Sub

    Private Sub bbtnCalendario_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCalendario.ItemClick
        Funciones.Calendario_()
    End Sub

    Private Sub bbtnCorreo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnCorreo.ItemClick
        ' gUsuario is read at click time, not when the toolbar loads, so any later change to it is
        ' picked up here.
        Funciones.Mensajes_(gUsuario)
    End Sub

    Private Sub bbtnContactos_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnContactos.ItemClick

    End Sub

    Private Sub bbtnSoporte_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSoporte.ItemClick

    End Sub

    Private Sub bbtnAgenda_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnAgenda.ItemClick

    End Sub

    Private Sub bbtnPassword_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnPassword.ItemClick
        ' Passes the same gUsuario value as the messages button, so both act for the same user.
        Funciones.ChPass_(gUsuario)
    End Sub
End Class
