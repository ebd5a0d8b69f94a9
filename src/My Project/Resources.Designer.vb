Option Strict On
Option Explicit On

Namespace My.Resources

    ' The program's status-bar and licence texts, read from Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("QuadaFen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property AddGraphicStep1() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AddGraphicStep2() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep1() As String
            Get
                Return ResourceManager.GetString("AddHoleStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep2() As String
            Get
                Return ResourceManager.GetString("AddHoleStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep2() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointToGridStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property BlankString() As String
            Get
                Return ResourceManager.GetString("BlankString", Culture)
            End Get
        End Property

        Friend ReadOnly Property CircularPatternMode() As String
            Get
                Return ResourceManager.GetString("CircularPatternMode", Culture)
            End Get
        End Property

        Friend ReadOnly Property CircularPatternPickPoint() As String
            Get
                Return ResourceManager.GetString("CircularPatternPickPoint", Culture)
            End Get
        End Property

        Friend ReadOnly Property CombineSections() As String
            Get
                Return ResourceManager.GetString("CombineSections", Culture)
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep1() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep2() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property EditFillSections() As String
            Get
                Return ResourceManager.GetString("EditFillSections", Culture)
            End Get
        End Property

        Friend ReadOnly Property EmailOrKeyNotEnteredCorrectly() As String
            Get
                Return ResourceManager.GetString("EmailOrKeyNotEnteredCorrectly", Culture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep1() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep2() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep3() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep3", Culture)
            End Get
        End Property

        Friend ReadOnly Property ImageStep1() As String
            Get
                Return ResourceManager.GetString("ImageStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsertCurveAfterStep1() As String
            Get
                Return ResourceManager.GetString("InsertCurveAfterStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsertCurveBeforeStep1() As String
            Get
                Return ResourceManager.GetString("InsertCurveBeforeStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsertLineAfterStep1() As String
            Get
                Return ResourceManager.GetString("InsertLineAfterStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsertLineBeforeStep1() As String
            Get
                Return ResourceManager.GetString("InsertLineBeforeStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnControlPoint", Culture)
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnEndPoint", Culture)
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep1() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep2() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property JumpAnchorPointsStep1() As String
            Get
                Return ResourceManager.GetString("JumpAnchorPointsStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property LinearPatternMode() As String
            Get
                Return ResourceManager.GetString("LinearPatternMode", Culture)
            End Get
        End Property

        Friend ReadOnly Property LineCreateStep1() As String
            Get
                Return ResourceManager.GetString("LineCreateStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInXStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInXStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInXStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInYStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep2() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep2() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property ModifyStep1() As String
            Get
                Return ResourceManager.GetString("ModifyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property MoveByDimensionDialog() As String
            Get
                Return ResourceManager.GetString("MoveByDimensionDialog", Culture)
            End Get
        End Property

        Friend ReadOnly Property MoveStep1() As String
            Get
                Return ResourceManager.GetString("MoveStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property OffsetCurveStep1() As String
            Get
                Return ResourceManager.GetString("OffsetCurveStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property OffsetCurveStep2() As String
            Get
                Return ResourceManager.GetString("OffsetCurveStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnControlPoint", Culture)
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnEndPoint", Culture)
            End Get
        End Property

        Friend ReadOnly Property PanStep1() As String
            Get
                Return ResourceManager.GetString("PanStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property PasteAtClick() As String
            Get
                Return ResourceManager.GetString("PasteAtClick", Culture)
            End Get
        End Property

        Friend ReadOnly Property PasteStitchesAtClick() As String
            Get
                Return ResourceManager.GetString("PasteStitchesAtClick", Culture)
            End Get
        End Property

        Friend ReadOnly Property PickAPercentagePointOnCurveStep1() As String
            Get
                Return ResourceManager.GetString("PickAPercentagePointOnCurveStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property PickAPointOnCurveStep1() As String
            Get
                Return ResourceManager.GetString("PickAPointOnCurveStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property PurchasedLicensed() As String
            Get
                Return ResourceManager.GetString("PurchasedLicensed", Culture)
            End Get
        End Property

        Friend ReadOnly Property PurchasedUnlicensed() As String
            Get
                Return ResourceManager.GetString("PurchasedUnlicensed", Culture)
            End Get
        End Property

        Friend ReadOnly Property RemoveGraphicStep1() As String
            Get
                Return ResourceManager.GetString("RemoveGraphicStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property RemoveHoleStep1() As String
            Get
                Return ResourceManager.GetString("RemoveHoleStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property RemoveLineStep1() As String
            Get
                Return ResourceManager.GetString("RemoveLineStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property RemoveUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("RemoveUnderlayStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property ReverseInsideOutside() As String
            Get
                Return ResourceManager.GetString("ReverseInsideOutside", Culture)
            End Get
        End Property

        Friend ReadOnly Property ReversePointOrder() As String
            Get
                Return ResourceManager.GetString("ReversePointOrder", Culture)
            End Get
        End Property

        Friend ReadOnly Property Rotate() As String
            Get
                Return ResourceManager.GetString("Rotate", Culture)
            End Get
        End Property

        Friend ReadOnly Property Scale() As String
            Get
                Return ResourceManager.GetString("Scale", Culture)
            End Get
        End Property

        Friend ReadOnly Property ScaleUsingTwoPointsStep1() As String
            Get
                Return ResourceManager.GetString("ScaleUsingTwoPointsStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property ScaleUsingTwoPointsStep2() As String
            Get
                Return ResourceManager.GetString("ScaleUsingTwoPointsStep2", Culture)
            End Get
        End Property

        Friend ReadOnly Property ScaleUsingTwoPointsStep3() As String
            Get
                Return ResourceManager.GetString("ScaleUsingTwoPointsStep3", Culture)
            End Get
        End Property

        Friend ReadOnly Property SectionStartingPath() As String
            Get
                Return ResourceManager.GetString("SectionStartingPath", Culture)
            End Get
        End Property

        Friend ReadOnly Property SelectStep1() As String
            Get
                Return ResourceManager.GetString("SelectStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property SpaceCurveEquallyStep1() As String
            Get
                Return ResourceManager.GetString("SpaceCurveEquallyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyBothStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyBothStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyHorizontallyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyVerticallyStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property SplitCurves() As String
            Get
                Return ResourceManager.GetString("SplitCurves", Culture)
            End Get
        End Property

        Friend ReadOnly Property TextStep1() As String
            Get
                Return ResourceManager.GetString("TextStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property TrialExpired() As String
            Get
                Return ResourceManager.GetString("TrialExpired", Culture)
            End Get
        End Property

        Friend ReadOnly Property TrialLicensed() As String
            Get
                Return ResourceManager.GetString("TrialLicensed", Culture)
            End Get
        End Property

        Friend ReadOnly Property TrialUnlicensed() As String
            Get
                Return ResourceManager.GetString("TrialUnlicensed", Culture)
            End Get
        End Property

        Friend ReadOnly Property UnselectStep1() As String
            Get
                Return ResourceManager.GetString("UnselectStep1", Culture)
            End Get
        End Property

        Friend ReadOnly Property UpgradePastDate() As String
            Get
                Return ResourceManager.GetString("UpgradePastDate", Culture)
            End Get
        End Property

    End Module
End Namespace
