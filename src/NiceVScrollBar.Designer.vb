Partial Class NiceVScrollBar

    Private WithEvents mBtnUp As NiceButton
    Private WithEvents mBtnDown As NiceButton
    Private WithEvents mBtnSlider As NiceButton
    Private WithEvents mTmrStep As Timer

End Class
