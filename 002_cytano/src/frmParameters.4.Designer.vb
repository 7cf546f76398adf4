Partial Class frmParameters
    Inherits ValsaTix.frmAny

End Class
