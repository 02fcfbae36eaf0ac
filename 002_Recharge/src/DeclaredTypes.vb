' Types that only a MainModule declaration names; nothing else uses or opens them.
Public Class RechargeClass
End Class
''' <summary>
''' Like every class in this file, PreUssdSetting declares no members and no base type, so it
''' derives directly from Object. A declaration that names it compiles, but an instance offers only
''' Object's own members.
''' </summary>
Public Class PreUssdSetting
End Class
Public Class temptest
End Class
''' <summary>
''' Dialog, Dialog1 and Dialog2 have the same empty body but are still three distinct types. A
''' variable declared as one of them cannot hold an instance of another, and none of them converts
''' to another.
''' </summary>
Public Class Dialog
End Class
Public Class Dialog1
End Class
Public Class Dialog2
End Class
Public Class frmPortSetting
End Class
Public Class frmAboutUs1
End Class
Public Class frmIPAdress
End Class
Public Class frmSimSetting
End Class
Public Class frmSMSSetting
End Class
Public Class frmNotify
End Class
Public Class frmService
End Class
Public Class frmDeleteFromSIM
End Class
Public Class frmCreditDetail
End Class
Public Class frmDebitDetail
End Class
Public Class frmUserSearch
End Class
Public Class frmUser
End Class
Public Class frmPurchaseSettings
End Class
Public Class frmPurchaseReport
End Class
Public Class frmResponseMsgSetting
End Class
Public Class frmDailyUsage
End Class
Public Class frmDailyStmntClosing
End Class
Public Class frmCommonSettings
End Class
Public Class frmRechargeApi
End Class
Public Class frmManually
End Class
Public Class frmSmsBalance
End Class
Public Class frmAddAdminBal
End Class
Public Class frmUssdSetting
End Class
Public Class frmQuantum
End Class
Public Class frmSendSms
End Class
Public Class frmSendUssdSms
End Class
Public Class frmGtalkSetting
End Class
Public Class frmAdvCommonSetting
End Class
Public Class frmStkTest
End Class
Public Class frmPreSms
End Class
Public Class frmCouponSetting
End Class
Public Class frmGeneralApiResponseSeeting
End Class
Public Class frmUssdStkSetting
End Class
Public Class frmStkUssd
End Class
Public Class frmYahooSetting
End Class
Public Class frmFbSetting
End Class
