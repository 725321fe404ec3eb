' The names the ribbon shares with the code: each control constant holds its own name, and the ribbon
' XML carries it as the control's id or tag; the built-in tabs and Word's commands hold Word's own
' ids (idMso). Word has no page-height command: its one-page zoom fits the page's height.

''' <summary>Ids and tags of the ribbon's controls, and Word's ids of the built-in tabs.</summary>
Public NotInheritable Class rsConstControlNames
    Public Const mnuDisplayRuler As String = "mnuDisplayRuler"
    Public Const mnuDisplayGridlines As String = "mnuDisplayGridlines"
    Public Const mnuDisplayDocumentMap As String = "mnuDisplayDocumentMap"
    Public Const mnuDisplayFormattingMarks As String = "mnuDisplayFormattingMarks"
    Public Const mnuDisplayPageBoundaries As String = "mnuDisplayPageBoundaries"
    Public Const mnuDisplayHiddenText As String = "mnuDisplayHiddenText"
    Public Const mnuDisplayErrors As String = "mnuDisplayErrors"
    Public Const mnuDisplayBalanceSBCS As String = "mnuDisplayBalanceSBCS"
    Public Const cbrStandard As String = "cbrStandard"
    Public Const mnuBuildInTabPrefix As String = "mnuBuildInTabPrefix"
    Public Const tabInsert As String = "TabInsert"
    Public Const tabDraw As String = "TabDrawInk"
    Public Const tabDesign As String = "TabWordDesign"
    Public Const tabWeb As String = "TabBlogPost"
    Public Const tabMailings As String = "TabMailings"
    Public Const tabReview As String = "TabReviewWord"
    Public Const tabView As String = "TabView"
    Public Const tabDeveloper As String = "TabDeveloper"
    Public Const tabAddIns As String = "TabAddIns"
    Public Const btnZoomFitPageHeight As String = "btnZoomFitPageHeight"
    Public Const btnZoomPageWidthAndTextWidth As String = "btnZoomPageWidthAndTextWidth"
End Class

''' <summary>Word's own commands that the zoom buttons run.</summary>
Public NotInheritable Class rsWordBuildInCommand
    Public Const mnuPageWidth As String = "ZoomPageWidth"
    Public Const mnuOnePage As String = "ZoomOnePage"
    Public Const mnuTwoPages As String = "ZoomTwoPages"
    Public Const mnuPageHeight As String = "ZoomOnePage"
End Class

''' <summary>Names of the custom undo records (resource keys of their texts).</summary>
Public NotInheritable Class rsWordCustomUndoRecords
    Public Const btnZoomOptimal As String = "btnZoomOptimal"
    Public Const btnRemoveNumsLine As String = "btnRemoveNumsLine"
    Public Const btnSetFontItalic As String = "btnSetFontItalic"
End Class

''' <summary>Resource keys of the messages.</summary>
Public NotInheritable Class rsConstLRESStrings
    Public Const BatchDelete As String = "BatchDelete"
    Public Const uMsgCancel As String = "uMsgCancel"
End Class

''' <summary>The add-in's own command names.</summary>
Public NotInheritable Class rsWordCustomCommands
    Public Const btnClearRecent As String = "btnClearRecent"
End Class
