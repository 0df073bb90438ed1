Public Class frmWellSettings

    ''' <summary>
    ''' Shows the solution's wells on the plate in cell-setting mode, in the solution's colours.
    ''' </summary>
    Friend Sub LoadSolution(ByVal sol As stSysSolution)
        EiaDV.LoadSpecialColorSolution(True, sol.ABSColor, sol.PCColor, sol.NCColor, sol.GrayColor, sol.StdColor, sol.QCColor, sol.CVColor, sol.DefColor, _
                                       sol.ABSList, sol.StdList, sol.NCList, sol.PCList, sol.QCList, sol.CVList)
    End Sub

End Class
