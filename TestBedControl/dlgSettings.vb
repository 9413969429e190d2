' The profile view's settings dialog: a property grid on the settings, with OK and Cancel.
Friend Class dlgSettings
End Class
