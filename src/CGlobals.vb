Option Compare Text
Option Strict On
Option Explicit On

''' <summary>
''' Program-wide switches. The temp folder is the hand-off folder that another program writes
''' .tdt files into before it starts this one: stale files are cleared at start, fresh ones
''' opened, and all removed at exit.
''' </summary>
Public Module CGlobals
    Public OnLoadDeleteTemp As Boolean = True
    Public OnLoadOpenFiles As Boolean = True
    Public OnExitDeleteTemp As Boolean = True
    Public gEmfType As System.Drawing.Imaging.EmfType = System.Drawing.Imaging.EmfType.EmfPlusDual
End Module
