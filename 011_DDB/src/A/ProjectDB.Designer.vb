Imports DDB
Namespace Global.A
    Friend NotInheritable Class DZD
        Friend Shared ReadOnly cbz As DZD
    End Class

    Friend NotInheritable Class DZG
        Protected Friend Shared ReadOnly cca As DZG
    End Class

    Friend NotInheritable Class DZL
        Protected Friend Shared ReadOnly ccb As DZL
    End Class

    Friend NotInheritable Class DZM
        Protected Friend Shared ReadOnly ccc As DZM
    End Class

    Friend NotInheritable Class EAD
        Protected Friend Shared ReadOnly ccd As EAD
    End Class

    Friend NotInheritable Class EAG
        Protected Friend Shared ReadOnly cce As EAG
    End Class

    Friend NotInheritable Class EAM
        Protected Friend Shared ReadOnly ccf As EAM
    End Class

    Friend NotInheritable Class EAP
        Friend Shared ReadOnly ccg As EAP
    End Class

    Friend NotInheritable Class EBD
        Protected Friend Shared ReadOnly cch As EBD
    End Class

    Friend NotInheritable Class EBG
        Friend Shared ReadOnly cci As EBG
    End Class

    Friend NotInheritable Class EBM
        Protected Friend Shared ReadOnly ccj As EBM
    End Class

    Friend NotInheritable Class ECD
        Protected Friend Shared ReadOnly cck As ECD
    End Class

    Friend NotInheritable Class ECG
        Protected Friend Shared ReadOnly ccl As ECG
    End Class

    Friend NotInheritable Class ECL
        Protected Friend Shared ReadOnly ccm As ECL
    End Class

    Friend NotInheritable Class ECM
        Protected Friend Shared ReadOnly ccn As ECM
    End Class

    Friend NotInheritable Class EDD
        Protected Friend Shared ReadOnly cco As EDD
    End Class

    Friend NotInheritable Class EDG
        Friend Shared ReadOnly ccp As EDG
    End Class

    Friend NotInheritable Class EDL
        Friend Shared ReadOnly ccq As EDL
    End Class

    Friend NotInheritable Class EDM
        Protected Friend Shared ReadOnly ccr As EDM
    End Class

    Friend NotInheritable Class EED
        Friend Shared ReadOnly ccs As EED
    End Class

    Friend NotInheritable Class EEG
        Friend Shared ReadOnly cct As EEG
    End Class

    Friend NotInheritable Class EEL
        Protected Friend Shared ReadOnly ccu As EEL
    End Class

    Friend NotInheritable Class EEM
        Protected Friend Shared ReadOnly ccv As EEM
    End Class

    Friend NotInheritable Class EFD
        Protected Friend Shared ReadOnly ccw As EFD
    End Class

    Friend NotInheritable Class EFG
        Protected Friend Shared ReadOnly ccx As EFG
    End Class

    Friend NotInheritable Class EFL
        Friend Shared ReadOnly ccy As EFL
    End Class

    Friend NotInheritable Class EFM
        Friend Shared ReadOnly ccz As EFM
        Protected Friend Shared ReadOnly cda As EFM
    End Class

    Friend NotInheritable Class EGD
        Protected Friend Shared ReadOnly cdb As EGD
    End Class

    Friend NotInheritable Class EGG
        Protected Friend Shared ReadOnly cdc As EGG
    End Class

    Friend NotInheritable Class EGL
        Protected Friend Shared ReadOnly cdd As EGL
    End Class

    Friend NotInheritable Class EGM
        Friend Shared ReadOnly cde As EGM
    End Class

    Friend NotInheritable Class EHD
        Protected Friend Shared ReadOnly cdg As EHD
        Friend Shared ReadOnly cdh As EHD
    End Class

    Friend NotInheritable Class EHG
        Friend Shared ReadOnly cdi As EHG
    End Class

    Friend NotInheritable Class EHM
        Friend Shared ReadOnly cdj As EHM
    End Class

    Friend NotInheritable Class EID
        Protected Friend Shared ReadOnly cdl As EID
    End Class

    Friend NotInheritable Class EIG
        Protected Friend Shared ReadOnly cdm As EIG
    End Class

    Friend NotInheritable Class EIM
        Protected Friend Shared ReadOnly cdn As EIM
    End Class

    Friend NotInheritable Class EIP
        Protected Friend Shared ReadOnly cdo As EIP
    End Class

    Friend NotInheritable Class EJD
        Protected Friend Shared ReadOnly cdp As EJD
    End Class

    Friend NotInheritable Class EJG
        Protected Friend Shared ReadOnly cdq As EJG
    End Class

    Friend NotInheritable Class EJL
        Protected Friend Shared ReadOnly cdr As EJL
    End Class

    Friend NotInheritable Class EJM
        Protected Friend Shared ReadOnly cds As EJM
    End Class

    Friend NotInheritable Class EKD
        Friend Shared ReadOnly cdt As EKD
    End Class

    Friend NotInheritable Class EKG
        Protected Friend Shared ReadOnly cdu As EKG
    End Class

    Friend NotInheritable Class EKL
        Friend Shared ReadOnly cdv As EKL
    End Class

    Friend NotInheritable Class EKM
        Protected Friend Shared ReadOnly cdw As EKM
    End Class

    Friend NotInheritable Class ELD
        Protected Friend Shared ReadOnly cdx As ELD
    End Class

    Friend NotInheritable Class ELG
        Protected Friend Shared ReadOnly cdy As ELG
    End Class

    Friend NotInheritable Class ELM
        Friend Shared ReadOnly cdz As ELM
    End Class

    Friend NotInheritable Class EMD
        Friend Shared ReadOnly cea As EMD
    End Class

    Friend NotInheritable Class EMG
        Friend Shared ReadOnly ceb As EMG
    End Class

    Friend NotInheritable Class EMM
        Friend Shared ReadOnly cec As EMM
    End Class

    Friend NotInheritable Class [END]
        Protected Friend Shared ReadOnly ced As [END]
    End Class

    Friend NotInheritable Class ENG
        Protected Friend Shared ReadOnly cee As ENG
    End Class

    Friend NotInheritable Class ENM
        Friend Shared ReadOnly cef As ENM
    End Class

    Friend NotInheritable Class EOD
        Protected Friend Shared ReadOnly ceg As EOD
    End Class

    Friend NotInheritable Class EOG
        Protected Friend Shared ReadOnly ceh As EOG
    End Class

    Friend NotInheritable Class EOM
        Friend Shared ReadOnly cei As EOM
    End Class

    Friend NotInheritable Class EOP
        Protected Friend Shared ReadOnly cej As EOP
    End Class

    Friend NotInheritable Class EPD
        Protected Friend Shared ReadOnly cek As EPD
    End Class

    Friend NotInheritable Class EPG
        Protected Friend Shared ReadOnly cel As EPG
    End Class

    Friend NotInheritable Class EPL
        Protected Friend Shared ReadOnly cem As EPL
    End Class

    Friend NotInheritable Class EPM
        Protected Friend Shared ReadOnly cen As EPM
    End Class

    Friend NotInheritable Class EQD
        Protected Friend Shared ReadOnly ceo As EQD
    End Class

    Friend NotInheritable Class EQG
        Protected Friend Shared ReadOnly cep As EQG
    End Class

    Friend NotInheritable Class EQM
        Protected Friend Shared ReadOnly ceq As EQM
    End Class

    Friend NotInheritable Class EQP
        Friend Shared ReadOnly cer As EQP
    End Class

    Friend NotInheritable Class ERD
        Friend Shared ReadOnly ces As ERD
    End Class

    Friend NotInheritable Class ERG
        Protected Friend Shared ReadOnly cet As ERG
    End Class

    Friend NotInheritable Class ERM
        Protected Friend Shared ReadOnly ceu As ERM
    End Class

    Friend NotInheritable Class ERP
        Protected Friend Shared ReadOnly cev As ERP
    End Class

    Friend NotInheritable Class ESD
        Friend Shared ReadOnly cew As ESD
    End Class

    Friend NotInheritable Class ESG
        Protected Friend Shared ReadOnly cex As ESG
    End Class

    Friend NotInheritable Class ESM
        Protected Friend Shared ReadOnly cey As ESM
    End Class

    Friend NotInheritable Class ESP
        Protected Friend Shared ReadOnly cez As ESP
    End Class

    Friend NotInheritable Class ETD
        Protected Friend Shared ReadOnly cfa As ETD
    End Class

    Friend NotInheritable Class ETG
        Friend Shared ReadOnly cfb As ETG
    End Class

    Friend NotInheritable Class ETM
        Friend Shared ReadOnly cfc As ETM
    End Class

    Friend NotInheritable Class EUD
        Protected Friend Shared ReadOnly cfd As EUD
    End Class

    Friend NotInheritable Class EUG
        Protected Friend Shared ReadOnly cfe As EUG
    End Class

    Friend NotInheritable Class EUL
        Friend Shared ReadOnly cff As EUL
    End Class

    Friend NotInheritable Class EUM
        Friend Shared ReadOnly cfg As EUM
    End Class

    Friend NotInheritable Class EVD
        Protected Friend Shared ReadOnly cfh As EVD
    End Class

    Friend NotInheritable Class EVG
        Friend Shared ReadOnly cfi As EVG
    End Class

    Friend NotInheritable Class EVM
        Protected Friend Shared ReadOnly cfj As EVM
    End Class

    Friend NotInheritable Class EVP
        Friend Shared ReadOnly cfk As EVP
    End Class

    Friend NotInheritable Class EWD
        Friend Shared ReadOnly cfl As EWD
    End Class

    Friend NotInheritable Class EWG
        Friend Shared ReadOnly cfm As EWG
    End Class

    Friend NotInheritable Class EWL
        Friend Shared ReadOnly cfn As EWL
    End Class

    Friend NotInheritable Class EWM
        Friend Shared ReadOnly cfo As EWM
    End Class

    Friend NotInheritable Class EXD
        Friend Shared ReadOnly cfp As EXD
    End Class

    Friend NotInheritable Class EXG
        Protected Friend Shared ReadOnly cfq As EXG
    End Class

    Friend NotInheritable Class EXM
        Protected Friend Shared ReadOnly cfr As EXM
    End Class

    Friend NotInheritable Class EXP
        Protected Friend Shared ReadOnly cfs As EXP
    End Class

    Friend NotInheritable Class EYD
        Friend Shared ReadOnly cft As EYD
    End Class

    Friend NotInheritable Class EYG
        Protected Friend Shared ReadOnly cfu As EYG
    End Class

    Friend NotInheritable Class EYM
        Friend Shared ReadOnly cfv As EYM
    End Class

    Friend NotInheritable Class EYP
        Friend Shared ReadOnly cfw As EYP
    End Class

    Friend NotInheritable Class EZD
        Protected Friend Shared ReadOnly cfx As EZD
    End Class

    Friend NotInheritable Class EZG
        Friend Shared ReadOnly cfy As EZG
    End Class

    Friend NotInheritable Class EZL
        Friend Shared ReadOnly cfz As EZL
    End Class

    Friend NotInheritable Class EZM
        Friend Shared ReadOnly cga As EZM
    End Class

    Friend NotInheritable Class FAD
        Protected Friend Shared ReadOnly cgb As FAD
    End Class

    Friend NotInheritable Class FAG
        Protected Friend Shared ReadOnly cgc As FAG
    End Class

    Friend NotInheritable Class FAM
        Friend Shared ReadOnly cgd As FAM
    End Class

    Friend NotInheritable Class FAP
        Protected Friend Shared ReadOnly cge As FAP
    End Class

    Friend NotInheritable Class FBD
        Protected Friend Shared ReadOnly cgf As FBD
    End Class

    Friend NotInheritable Class FBG
        Friend Shared ReadOnly cgg As FBG
    End Class

    Friend NotInheritable Class FBM
        Friend Shared ReadOnly cgh As FBM
    End Class

    Friend NotInheritable Class FCD
        Friend Shared ReadOnly cgi As FCD
    End Class

    Friend NotInheritable Class FCG
        Protected Friend Shared ReadOnly cgj As FCG
    End Class

    Friend NotInheritable Class FCL
        Friend Shared ReadOnly cgk As FCL
    End Class

    Friend NotInheritable Class FCM
        Friend Shared ReadOnly cgl As FCM
    End Class

    Friend NotInheritable Class FDD
        Protected Friend Shared ReadOnly cgm As FDD
    End Class

    Friend NotInheritable Class FDG
        Friend Shared ReadOnly cgn As FDG
    End Class

    Friend NotInheritable Class FDL
        Protected Friend Shared ReadOnly cgo As FDL
    End Class

    Friend NotInheritable Class FDM
        Protected Friend Shared ReadOnly cgp As FDM
        Friend Shared ReadOnly cgq As FDM
    End Class

    Friend NotInheritable Class FED
        Friend Shared ReadOnly cgr As FED
    End Class

    Friend NotInheritable Class FEG
        Friend Shared ReadOnly cgs As FEG
    End Class

    Friend NotInheritable Class FEL
        Protected Friend Shared ReadOnly cgt As FEL
    End Class

    Friend NotInheritable Class FEM
        Protected Friend Shared ReadOnly cgu As FEM
    End Class

    Friend NotInheritable Class FFD
        Friend Shared ReadOnly cgv As FFD
    End Class

    Friend NotInheritable Class FFG
        Friend Shared ReadOnly cgw As FFG
    End Class

    Friend NotInheritable Class FFL
        Protected Friend Shared ReadOnly cgx As FFL
    End Class

    Friend NotInheritable Class FFM
        Friend Shared ReadOnly cgy As FFM
    End Class

    Friend NotInheritable Class FGD
        Protected Friend Shared ReadOnly cgz As FGD
    End Class

    Friend NotInheritable Class FGG
        Friend Shared ReadOnly cha As FGG
    End Class

    Friend NotInheritable Class FGL
        Protected Friend Shared ReadOnly chb As FGL
    End Class

    Friend NotInheritable Class FGM
        Friend Shared ReadOnly chc As FGM
    End Class

    Friend NotInheritable Class FHD
        Protected Friend Shared ReadOnly che As FHD
    End Class

    Friend NotInheritable Class FHG
        Friend Shared ReadOnly chf As FHG
    End Class

    Friend NotInheritable Class FHM
        Protected Friend Shared ReadOnly chg As FHM
    End Class

    Friend NotInheritable Class FID
        Friend Shared ReadOnly chh As FID
    End Class

    Friend NotInheritable Class FIG
        Friend Shared ReadOnly chi As FIG
    End Class

    Friend NotInheritable Class FIM
        Protected Friend Shared ReadOnly chj As FIM
    End Class

    Friend NotInheritable Class FIP
        Friend Shared ReadOnly chk As FIP
    End Class

    Friend NotInheritable Class FJD
        Protected Friend Shared ReadOnly chl As FJD
    End Class

    Friend NotInheritable Class FJG
        Friend Shared ReadOnly chm As FJG
    End Class

    Friend NotInheritable Class FJL
        Friend Shared ReadOnly chn As FJL
    End Class

    Friend NotInheritable Class FJM
        Friend Shared ReadOnly cho As FJM
    End Class

    Friend NotInheritable Class FKD
        Friend Shared ReadOnly chp As FKD
    End Class

    Friend NotInheritable Class FKG
        Protected Friend Shared ReadOnly chq As FKG
    End Class

    Friend NotInheritable Class FKL
        Friend Shared ReadOnly chr As FKL
    End Class

    Friend NotInheritable Class FKM
        Protected Friend Shared ReadOnly chs As FKM
    End Class

    Friend NotInheritable Class FLD
        Friend Shared ReadOnly cht As FLD
    End Class

    Friend NotInheritable Class FLG
        Protected Friend Shared ReadOnly chu As FLG
    End Class

    Friend NotInheritable Class FLM
        Friend Shared ReadOnly chv As FLM
    End Class

    Friend NotInheritable Class FMD
        Protected Friend Shared ReadOnly chw As FMD
    End Class

    Friend NotInheritable Class FMG
        Friend Shared ReadOnly chx As FMG
    End Class

    Friend NotInheritable Class FML
        Friend Shared ReadOnly chy As FML
    End Class

    Friend NotInheritable Class FMM
        Friend Shared ReadOnly chz As FMM
    End Class

    Friend NotInheritable Class FND
        Protected Friend Shared ReadOnly cia As FND
        Friend Shared ReadOnly cib As FND
    End Class

    Friend NotInheritable Class FNG
        Friend Shared ReadOnly cic As FNG
    End Class

    Friend NotInheritable Class FNM
        Protected Friend Shared ReadOnly cid As FNM
    End Class

    Friend NotInheritable Class FOD
        Protected Friend Shared ReadOnly cie As FOD
    End Class

    Friend NotInheritable Class FOG
        Friend Shared ReadOnly cif As FOG
    End Class

    Friend NotInheritable Class FOM
        Protected Friend Shared ReadOnly cig As FOM
    End Class

    Friend NotInheritable Class FOP
        Protected Friend Shared ReadOnly cih As FOP
    End Class

    Friend NotInheritable Class FPD
        Protected Friend Shared ReadOnly cii As FPD
    End Class

    Friend NotInheritable Class FPG
        Protected Friend Shared ReadOnly cij As FPG
    End Class

    Friend NotInheritable Class FPL
        Friend Shared ReadOnly cik As FPL
    End Class

    Friend NotInheritable Class FPM
        Protected Friend Shared ReadOnly cil As FPM
    End Class

    Friend NotInheritable Class FQD
        Protected Friend Shared ReadOnly cim As FQD
    End Class

    Friend NotInheritable Class FQG
        Protected Friend Shared ReadOnly cin As FQG
    End Class

    Friend NotInheritable Class FQM
        Friend Shared ReadOnly cio As FQM
    End Class

    Friend NotInheritable Class FQP
        Friend Shared ReadOnly cip As FQP
    End Class

    Friend NotInheritable Class FRD
        Protected Friend Shared ReadOnly ciq As FRD
    End Class

    Friend NotInheritable Class FRG
        Friend Shared ReadOnly cir As FRG
    End Class

    Friend NotInheritable Class FRM
        Friend Shared ReadOnly cis As FRM
    End Class

    Friend NotInheritable Class FRP
        Friend Shared ReadOnly cit As FRP
    End Class

    Friend NotInheritable Class FSD
        Friend Shared ReadOnly ciu As FSD
    End Class

    Friend NotInheritable Class FSG
        Protected Friend Shared ReadOnly civ As FSG
    End Class

    Friend NotInheritable Class FSM
        Friend Shared ReadOnly ciw As FSM
    End Class

    Friend NotInheritable Class FSP
        Protected Friend Shared ReadOnly cix As FSP
    End Class

    Friend NotInheritable Class FTD
        Protected Friend Shared ReadOnly ciy As FTD
    End Class

    Friend NotInheritable Class FTG
        Friend Shared ReadOnly ciz As FTG
    End Class

    Friend NotInheritable Class FTM
        Protected Friend Shared ReadOnly cja As FTM
    End Class

    Friend NotInheritable Class FUD
        Protected Friend Shared ReadOnly cjb As FUD
    End Class

    Friend NotInheritable Class FUG
        Protected Friend Shared ReadOnly cjc As FUG
    End Class

    Friend NotInheritable Class FUL
        Friend Shared ReadOnly cjd As FUL
    End Class

    Friend NotInheritable Class FUM
        Friend Shared ReadOnly cje As FUM
    End Class

    Friend NotInheritable Class FVD
        Friend Shared ReadOnly cjf As FVD
    End Class

    Friend NotInheritable Class FVG
        Protected Friend Shared ReadOnly cjg As FVG
    End Class

    Friend NotInheritable Class FVM
        Friend Shared ReadOnly cjh As FVM
    End Class

    Friend NotInheritable Class FWD
        Protected Friend Shared ReadOnly cji As FWD
    End Class

    Friend NotInheritable Class FWG
        Protected Friend Shared ReadOnly cjj As FWG
    End Class

    Friend NotInheritable Class FWL
        Friend Shared ReadOnly cjk As FWL
    End Class

    Friend NotInheritable Class FWM
        Protected Friend Shared ReadOnly cjl As FWM
    End Class

    Friend NotInheritable Class FXD
        Protected Friend Shared ReadOnly cjm As FXD
    End Class

    Friend NotInheritable Class FXG
        Friend Shared ReadOnly cjn As FXG
    End Class

    Friend NotInheritable Class FXM
        Protected Friend Shared ReadOnly cjo As FXM
    End Class

    Friend NotInheritable Class FXP
        Protected Friend Shared ReadOnly cjp As FXP
    End Class

    Friend NotInheritable Class FYD
        Protected Friend Shared ReadOnly cjq As FYD
    End Class

    Friend NotInheritable Class FYG
        Friend Shared ReadOnly cjr As FYG
    End Class

    Friend NotInheritable Class FYM
        Protected Friend Shared ReadOnly cjs As FYM
        Friend Shared ReadOnly cjt As FYM
    End Class

    Friend NotInheritable Class FYP
        Friend Shared ReadOnly cju As FYP
    End Class

    Friend NotInheritable Class FZD
        Friend Shared ReadOnly cjv As FZD
    End Class

    Friend NotInheritable Class FZG
        Friend Shared ReadOnly cjw As FZG
    End Class

    Friend NotInheritable Class FZL
        Friend Shared ReadOnly cjx As FZL
    End Class

    Friend NotInheritable Class FZM
        Friend Shared ReadOnly cjy As FZM
    End Class

    Friend NotInheritable Class GAD
        Protected Friend Shared ReadOnly cjz As GAD
    End Class

    Friend NotInheritable Class GAG
        Protected Friend Shared ReadOnly cka As GAG
    End Class

    Friend NotInheritable Class GAM
        Friend Shared ReadOnly ckb As GAM
    End Class

    Friend NotInheritable Class GAP
        Protected Friend Shared ReadOnly ckc As GAP
    End Class

    Friend NotInheritable Class GBD
        Protected Friend Shared ReadOnly ckd As GBD
    End Class

    Friend NotInheritable Class GBG
        Friend Shared ReadOnly cke As GBG
    End Class

    Friend NotInheritable Class GBM
        Protected Friend Shared ReadOnly ckf As GBM
    End Class

    Friend NotInheritable Class GCD
        Protected Friend Shared ReadOnly ckg As GCD
    End Class

    Friend NotInheritable Class GCG
        Protected Friend Shared ReadOnly ckh As GCG
    End Class

    Friend NotInheritable Class GCL
        Friend Shared ReadOnly cki As GCL
    End Class

    Friend NotInheritable Class GCM
        Friend Shared ReadOnly ckj As GCM
    End Class

    Friend NotInheritable Class GDD
        Protected Friend Shared ReadOnly ckk As GDD
    End Class

    Friend NotInheritable Class GDG
        Friend Shared ReadOnly ckl As GDG
    End Class

    Friend NotInheritable Class GDL
        Protected Friend Shared ReadOnly ckm As GDL
    End Class

    Friend NotInheritable Class GDM
        Protected Friend Shared ReadOnly ckn As GDM
    End Class

    Friend NotInheritable Class GED
        Friend Shared ReadOnly cko As GED
    End Class

    Friend NotInheritable Class GEG
        Protected Friend Shared ReadOnly ckp As GEG
    End Class

    Friend NotInheritable Class GEL
        Friend Shared ReadOnly ckq As GEL
    End Class

    Friend NotInheritable Class GEM
        Protected Friend Shared ReadOnly ckr As GEM
    End Class

    Friend NotInheritable Class GFD
        Protected Friend Shared ReadOnly cks As GFD
    End Class

    Friend NotInheritable Class GFG
        Friend Shared ReadOnly ckt As GFG
    End Class

    Friend NotInheritable Class GFL
        Protected Friend Shared ReadOnly cku As GFL
    End Class

    Friend NotInheritable Class GFM
        Friend Shared ReadOnly ckv As GFM
        Protected Friend Shared ReadOnly ckw As GFM
    End Class

    Friend NotInheritable Class GGD
        Protected Friend Shared ReadOnly ckx As GGD
    End Class

    Friend NotInheritable Class GGG
        Protected Friend Shared ReadOnly cky As GGG
    End Class

    Friend NotInheritable Class GGL
        Protected Friend Shared ReadOnly ckz As GGL
    End Class

    Friend NotInheritable Class GGM
        Friend Shared ReadOnly cla As GGM
        Protected Friend Shared ReadOnly clb As GGM
    End Class

    Friend NotInheritable Class GHD
        Friend Shared ReadOnly clc As GHD
    End Class

    Friend NotInheritable Class GHG
        Friend Shared ReadOnly cld As GHG
    End Class

    Friend NotInheritable Class GHM
        Protected Friend Shared ReadOnly cle As GHM
    End Class

    Friend NotInheritable Class GID
        Friend Shared ReadOnly clf As GID
    End Class

    Friend NotInheritable Class GIG
        Protected Friend Shared ReadOnly clg As GIG
    End Class

    Friend NotInheritable Class GIM
        Protected Friend Shared ReadOnly clh As GIM
    End Class

    Friend NotInheritable Class GIP
        Friend Shared ReadOnly cli As GIP
    End Class

    Friend NotInheritable Class GJD
        Protected Friend Shared ReadOnly clj As GJD
    End Class

    Friend NotInheritable Class GJG
        Protected Friend Shared ReadOnly clk As GJG
    End Class

    Friend NotInheritable Class GJL
        Protected Friend Shared ReadOnly cll As GJL
    End Class

    Friend NotInheritable Class GJM
        Friend Shared ReadOnly clm As GJM
    End Class

    Friend NotInheritable Class GKD
        Friend Shared ReadOnly cln As GKD
    End Class

    Friend NotInheritable Class GKG
        Friend Shared ReadOnly clo As GKG
    End Class

    Friend NotInheritable Class GKL
        Protected Friend Shared ReadOnly clp As GKL
    End Class

    Friend NotInheritable Class GKM
        Friend Shared ReadOnly clq As GKM
    End Class

    Friend NotInheritable Class GLD
        Friend Shared ReadOnly clr As GLD
    End Class

    Friend NotInheritable Class GLG
        Protected Friend Shared ReadOnly cls As GLG
    End Class

    Friend NotInheritable Class GLM
        Friend Shared ReadOnly clt As GLM
    End Class

    Friend NotInheritable Class GMD
        Protected Friend Shared ReadOnly clu As GMD
    End Class

    Friend NotInheritable Class GMG
        Friend Shared ReadOnly clv As GMG
    End Class

    Friend NotInheritable Class GMM
        Friend Shared ReadOnly clw As GMM
    End Class

    Friend NotInheritable Class GND
        Protected Friend Shared ReadOnly cly As GND
    End Class

    Friend NotInheritable Class GNG
        Friend Shared ReadOnly clz As GNG
    End Class

    Friend NotInheritable Class GNM
        Protected Friend Shared ReadOnly cma As GNM
    End Class

    Friend NotInheritable Class GOD
        Protected Friend Shared ReadOnly cmb As GOD
    End Class

    Friend NotInheritable Class GOG
        Protected Friend Shared ReadOnly cmc As GOG
    End Class

    Friend NotInheritable Class GOM
        Protected Friend Shared ReadOnly cmd As GOM
    End Class

    Friend NotInheritable Class GOP
        Protected Friend Shared ReadOnly cme As GOP
    End Class

    Friend NotInheritable Class GPD
        Friend Shared ReadOnly cmf As GPD
    End Class

    Friend NotInheritable Class GPG
        Protected Friend Shared ReadOnly cmg As GPG
    End Class

    Friend NotInheritable Class GPL
        Protected Friend Shared ReadOnly cmh As GPL
    End Class

    Friend NotInheritable Class GPM
        Protected Friend Shared ReadOnly cmi As GPM
    End Class

    Friend NotInheritable Class GQD
        Protected Friend Shared ReadOnly cmk As GQD
        Friend Shared ReadOnly cml As GQD
    End Class

    Friend NotInheritable Class GQG
        Protected Friend Shared ReadOnly cmm As GQG
    End Class

    Friend NotInheritable Class GQM
        Friend Shared ReadOnly cmn As GQM
    End Class

    Friend NotInheritable Class GQP
        Friend Shared ReadOnly cmo As GQP
    End Class

    Friend NotInheritable Class GRD
        Friend Shared ReadOnly cmp As GRD
    End Class

    Friend NotInheritable Class GRG
        Protected Friend Shared ReadOnly cmq As GRG
    End Class

    Friend NotInheritable Class GRM
        Protected Friend Shared ReadOnly cmr As GRM
    End Class

    Friend NotInheritable Class GRP
        Friend Shared ReadOnly cms As GRP
    End Class

    Friend NotInheritable Class GSD
        Friend Shared ReadOnly cmt As GSD
    End Class

    Friend NotInheritable Class GSG
        Protected Friend Shared ReadOnly cmu As GSG
    End Class

    Friend NotInheritable Class GSM
        Protected Friend Shared ReadOnly cmv As GSM
    End Class

    Friend NotInheritable Class GSP
        Protected Friend Shared ReadOnly cmw As GSP
    End Class

    Friend NotInheritable Class GTD
        Friend Shared ReadOnly cmx As GTD
    End Class

    Friend NotInheritable Class GTG
        Friend Shared ReadOnly cmy As GTG
    End Class

    Friend NotInheritable Class GTM
        Protected Friend Shared ReadOnly cmz As GTM
        Friend Shared ReadOnly cna As GTM
    End Class

    Friend NotInheritable Class GUD
        Friend Shared ReadOnly cnb As GUD
    End Class

    Friend NotInheritable Class GUG
        Protected Friend Shared ReadOnly cnc As GUG
    End Class

    Friend NotInheritable Class GUL
        Protected Friend Shared ReadOnly cnd As GUL
    End Class

    Friend NotInheritable Class GUM
        Protected Friend Shared ReadOnly cne As GUM
    End Class

    Friend NotInheritable Class GVD
        Protected Friend Shared ReadOnly cnf As GVD
    End Class

    Friend NotInheritable Class GVG
        Protected Friend Shared ReadOnly cng As GVG
    End Class

    Friend NotInheritable Class GVM
        Protected Friend Shared ReadOnly cnh As GVM
    End Class

    Friend NotInheritable Class GVP
        Protected Friend Shared ReadOnly cni As GVP
    End Class

    Friend NotInheritable Class GWD
        Friend Shared ReadOnly cnj As GWD
    End Class

    Friend NotInheritable Class GWG
        Friend Shared ReadOnly cnk As GWG
    End Class

    Friend NotInheritable Class GWL
        Friend Shared ReadOnly cnl As GWL
    End Class

    Friend NotInheritable Class GWM
        Protected Friend Shared ReadOnly cnm As GWM
    End Class

    Friend NotInheritable Class GXD
        Protected Friend Shared ReadOnly cnn As GXD
    End Class

    Friend NotInheritable Class GXG
        Protected Friend Shared ReadOnly cno As GXG
    End Class

    Friend NotInheritable Class GXM
        Protected Friend Shared ReadOnly cnp As GXM
    End Class

    Friend NotInheritable Class GXP
        Protected Friend Shared ReadOnly cnq As GXP
    End Class

    Friend NotInheritable Class GYD
        Friend Shared ReadOnly cnr As GYD
    End Class

    Friend NotInheritable Class GYG
        Protected Friend Shared ReadOnly cns As GYG
    End Class

    Friend NotInheritable Class GYM
        Friend Shared ReadOnly cnt As GYM
    End Class

    Friend NotInheritable Class GYP
        Friend Shared ReadOnly cnu As GYP
    End Class

    Friend NotInheritable Class GZD
        Protected Friend Shared ReadOnly cnv As GZD
    End Class

    Friend NotInheritable Class GZG
        Friend Shared ReadOnly cnw As GZG
    End Class

    Friend NotInheritable Class GZL
        Protected Friend Shared ReadOnly cnx As GZL
    End Class

    Friend NotInheritable Class GZM
        Friend Shared ReadOnly cny As GZM
    End Class

    Friend NotInheritable Class HAD
        Friend Shared ReadOnly cnz As HAD
    End Class

    Friend NotInheritable Class HAG
        Friend Shared ReadOnly coa As HAG
    End Class

    Friend NotInheritable Class HAM
        Friend Shared ReadOnly cob As HAM
    End Class

    Friend NotInheritable Class HAP
        Friend Shared ReadOnly coc As HAP
    End Class

    Friend NotInheritable Class HBD
        Protected Friend Shared ReadOnly cod As HBD
    End Class

    Friend NotInheritable Class HBG
        Friend Shared ReadOnly coe As HBG
    End Class

    Friend NotInheritable Class HBM
        Protected Friend Shared ReadOnly cof As HBM
    End Class

    Friend NotInheritable Class HCD
        Protected Friend Shared ReadOnly cog As HCD
    End Class

    Friend NotInheritable Class HCG
        Protected Friend Shared ReadOnly coh As HCG
    End Class

    Friend NotInheritable Class HCL
        Friend Shared ReadOnly coi As HCL
    End Class

    Friend NotInheritable Class HCM
        Protected Friend Shared ReadOnly coj As HCM
    End Class

    Friend NotInheritable Class HDD
        Protected Friend Shared ReadOnly cok As HDD
    End Class

    Friend NotInheritable Class HDG
        Friend Shared ReadOnly col As HDG
    End Class

    Friend NotInheritable Class HDL
        Protected Friend Shared ReadOnly com As HDL
    End Class

    Friend NotInheritable Class HDM
        Protected Friend Shared ReadOnly con As HDM
    End Class

    Friend NotInheritable Class HED
        Friend Shared ReadOnly coo As HED
    End Class

    Friend NotInheritable Class HEG
        Protected Friend Shared ReadOnly cop As HEG
    End Class

    Friend NotInheritable Class HEL
        Friend Shared ReadOnly coq As HEL
    End Class

    Friend NotInheritable Class HEM
        Protected Friend Shared ReadOnly cor As HEM
    End Class

    Friend NotInheritable Class HFD
        Friend Shared ReadOnly cos As HFD
    End Class

    Friend NotInheritable Class HFG
        Friend Shared ReadOnly cot As HFG
    End Class

    Friend NotInheritable Class HFL
        Friend Shared ReadOnly cou As HFL
    End Class

    Friend NotInheritable Class HFM
        Friend Shared ReadOnly cov As HFM
        Protected Friend Shared ReadOnly cow As HFM
    End Class

    Friend NotInheritable Class HGD
        Protected Friend Shared ReadOnly cox As HGD
    End Class

    Friend NotInheritable Class HGG
        Friend Shared ReadOnly coy As HGG
    End Class

    Friend NotInheritable Class HGL
        Friend Shared ReadOnly coz As HGL
    End Class

    Friend NotInheritable Class HGM
        Protected Friend Shared ReadOnly cpa As HGM
        Friend Shared ReadOnly cpb As HGM
    End Class

    Friend NotInheritable Class HHD
        Protected Friend Shared ReadOnly cpc As HHD
    End Class

    Friend NotInheritable Class HHG
        Friend Shared ReadOnly cpd As HHG
    End Class

    Friend NotInheritable Class HHM
        Protected Friend Shared ReadOnly cpe As HHM
    End Class

    Friend NotInheritable Class HID
        Protected Friend Shared ReadOnly cpg As HID
    End Class

    Friend NotInheritable Class HIG
        Friend Shared ReadOnly cph As HIG
    End Class

    Friend NotInheritable Class HIM
        Protected Friend Shared ReadOnly cpi As HIM
    End Class

    Friend NotInheritable Class HIP
        Friend Shared ReadOnly cpj As HIP
    End Class

    Friend NotInheritable Class HJD
        Protected Friend Shared ReadOnly cpk As HJD
    End Class

    Friend NotInheritable Class HJG
        Protected Friend Shared ReadOnly cpl As HJG
    End Class

    Friend NotInheritable Class HJL
        Protected Friend Shared ReadOnly cpm As HJL
    End Class

    Friend NotInheritable Class HJM
        Protected Friend Shared ReadOnly cpn As HJM
    End Class

    Friend NotInheritable Class HKD
        Protected Friend Shared ReadOnly cpo As HKD
    End Class

    Friend NotInheritable Class HKG
        Protected Friend Shared ReadOnly cpp As HKG
    End Class

    Friend NotInheritable Class HKL
        Friend Shared ReadOnly cpq As HKL
    End Class

    Friend NotInheritable Class HKM
        Friend Shared ReadOnly cpr As HKM
    End Class

    Friend NotInheritable Class HLD
        Friend Shared ReadOnly cps As HLD
    End Class

    Friend NotInheritable Class HLG
        Protected Friend Shared ReadOnly cpt As HLG
    End Class

    Friend NotInheritable Class HLM
        Protected Friend Shared ReadOnly cpu As HLM
    End Class

    Friend NotInheritable Class HMD
        Protected Friend Shared ReadOnly cpv As HMD
    End Class

    Friend NotInheritable Class HMG
        Friend Shared ReadOnly cpw As HMG
    End Class

    Friend NotInheritable Class HMM
        Friend Shared ReadOnly cpx As HMM
    End Class

    Friend NotInheritable Class HND
        Friend Shared ReadOnly cpy As HND
    End Class

    Friend NotInheritable Class HNG
        Friend Shared ReadOnly cpz As HNG
    End Class

    Friend NotInheritable Class HNM
        Protected Friend Shared ReadOnly cqa As HNM
        Friend Shared ReadOnly cqb As HNM
    End Class

    Friend NotInheritable Class HOD
        Protected Friend Shared ReadOnly cqc As HOD
    End Class

    Friend NotInheritable Class HOG
        Friend Shared ReadOnly cqd As HOG
    End Class

    Friend NotInheritable Class HOM
        Protected Friend Shared ReadOnly cqe As HOM
    End Class

    Friend NotInheritable Class HOP
        Protected Friend Shared ReadOnly cqf As HOP
    End Class

    Friend NotInheritable Class HPD
        Friend Shared ReadOnly cqg As HPD
    End Class

    Friend NotInheritable Class HPG
        Protected Friend Shared ReadOnly cqh As HPG
    End Class

    Friend NotInheritable Class HPL
        Protected Friend Shared ReadOnly cqi As HPL
    End Class

    Friend NotInheritable Class HPM
        Protected Friend Shared ReadOnly cqj As HPM
    End Class

    Friend NotInheritable Class HQD
        Friend Shared ReadOnly cql As HQD
    End Class

    Friend NotInheritable Class HQG
        Protected Friend Shared ReadOnly cqm As HQG
    End Class

    Friend NotInheritable Class HQM
        Friend Shared ReadOnly cqn As HQM
    End Class

    Friend NotInheritable Class HQP
        Protected Friend Shared ReadOnly cqo As HQP
    End Class

    Friend NotInheritable Class HRD
        Friend Shared ReadOnly cqp As HRD
    End Class

    Friend NotInheritable Class HRG
        Friend Shared ReadOnly cqq As HRG
    End Class

    Friend NotInheritable Class HRM
        Friend Shared ReadOnly cqr As HRM
    End Class

    Friend NotInheritable Class HRP
        Protected Friend Shared ReadOnly cqs As HRP
    End Class

    Friend NotInheritable Class HSD
        Protected Friend Shared ReadOnly cqt As HSD
    End Class

    Friend NotInheritable Class HSG
        Protected Friend Shared ReadOnly cqu As HSG
    End Class

    Friend NotInheritable Class HSM
        Friend Shared ReadOnly cqv As HSM
    End Class

    Friend NotInheritable Class HSP
        Friend Shared ReadOnly cqw As HSP
    End Class

    Friend NotInheritable Class HTD
        Friend Shared ReadOnly cqx As HTD
    End Class

    Friend NotInheritable Class HTG
        Protected Friend Shared ReadOnly cqy As HTG
    End Class

    Friend NotInheritable Class HTM
        Protected Friend Shared ReadOnly cqz As HTM
    End Class

    Friend NotInheritable Class HUD
        Protected Friend Shared ReadOnly cra As HUD
    End Class

    Friend NotInheritable Class HUG
        Friend Shared ReadOnly crb As HUG
    End Class

    Friend NotInheritable Class HUL
        Friend Shared ReadOnly crc As HUL
    End Class

    Friend NotInheritable Class HUM
        Protected Friend Shared ReadOnly crd As HUM
    End Class

    Friend NotInheritable Class HVD
        Protected Friend Shared ReadOnly cre As HVD
    End Class

    Friend NotInheritable Class HVG
        Protected Friend Shared ReadOnly crf As HVG
    End Class

    Friend NotInheritable Class HVM
        Protected Friend Shared ReadOnly crg As HVM
    End Class

    Friend NotInheritable Class HVP
        Protected Friend Shared ReadOnly crh As HVP
    End Class

    Friend NotInheritable Class HWD
        Friend Shared ReadOnly cri As HWD
    End Class

    Friend NotInheritable Class HWG
        Protected Friend Shared ReadOnly crj As HWG
    End Class

    Friend NotInheritable Class HWL
        Friend Shared ReadOnly crk As HWL
    End Class

    Friend NotInheritable Class HWM
        Friend Shared ReadOnly crl As HWM
    End Class

    Friend NotInheritable Class HXD
        Friend Shared ReadOnly crm As HXD
    End Class

    Friend NotInheritable Class HXG
        Protected Friend Shared ReadOnly crn As HXG
    End Class

    Friend NotInheritable Class HXM
        Protected Friend Shared ReadOnly cro As HXM
    End Class

    Friend NotInheritable Class HXP
        Protected Friend Shared ReadOnly crp As HXP
    End Class

    Friend NotInheritable Class HYD
        Protected Friend Shared ReadOnly crq As HYD
    End Class

    Friend NotInheritable Class HYG
        Protected Friend Shared ReadOnly crr As HYG
    End Class

    Friend NotInheritable Class HYM
        Protected Friend Shared ReadOnly crs As HYM
    End Class

    Friend NotInheritable Class HYP
        Protected Friend Shared ReadOnly crt As HYP
    End Class

    Friend NotInheritable Class HZD
        Friend Shared ReadOnly cru As HZD
    End Class

    Friend NotInheritable Class HZG
        Protected Friend Shared ReadOnly crv As HZG
    End Class

    Friend NotInheritable Class HZL
        Friend Shared ReadOnly crw As HZL
    End Class

    Friend NotInheritable Class HZM
        Protected Friend Shared ReadOnly crx As HZM
    End Class

    Friend NotInheritable Class IAD
        Protected Friend Shared ReadOnly cry As IAD
    End Class

    Friend NotInheritable Class IAG
        Friend Shared ReadOnly crz As IAG
    End Class

    Friend NotInheritable Class IAM
        Protected Friend Shared ReadOnly csa As IAM
    End Class

    Friend NotInheritable Class IAP
        Friend Shared ReadOnly csb As IAP
    End Class

    Friend NotInheritable Class IBD
        Protected Friend Shared ReadOnly csc As IBD
    End Class

    Friend NotInheritable Class IBG
        Friend Shared ReadOnly csd As IBG
    End Class

    Friend NotInheritable Class IBM
        Protected Friend Shared ReadOnly cse As IBM
    End Class

    Friend NotInheritable Class ICD
        Protected Friend Shared ReadOnly csf As ICD
    End Class

    Friend NotInheritable Class ICG
        Protected Friend Shared ReadOnly csg As ICG
    End Class

    Friend NotInheritable Class ICL
        Friend Shared ReadOnly csh As ICL
    End Class

    Friend NotInheritable Class ICM
        Protected Friend Shared ReadOnly csi As ICM
    End Class

    Friend NotInheritable Class IDD
        Protected Friend Shared ReadOnly csj As IDD
    End Class

    Friend NotInheritable Class IDG
        Friend Shared ReadOnly csk As IDG
    End Class

    Friend NotInheritable Class IDL
        Friend Shared ReadOnly csl As IDL
    End Class

    Friend NotInheritable Class IDM
        Protected Friend Shared ReadOnly csm As IDM
    End Class

    Friend NotInheritable Class IED
        Friend Shared ReadOnly csn As IED
    End Class

    Friend NotInheritable Class IEG
        Protected Friend Shared ReadOnly cso As IEG
    End Class

    Friend NotInheritable Class IEL
        Protected Friend Shared ReadOnly csp As IEL
    End Class

    Friend NotInheritable Class IEM
        Protected Friend Shared ReadOnly csq As IEM
    End Class

    Friend NotInheritable Class IFD
        Friend Shared ReadOnly csr As IFD
        Protected Friend Shared ReadOnly css As IFD
    End Class

    Friend NotInheritable Class IFG
        Friend Shared ReadOnly cst As IFG
    End Class

    Friend NotInheritable Class IFL
        Friend Shared ReadOnly csu As IFL
    End Class

    Friend NotInheritable Class IFM
        Friend Shared ReadOnly csv As IFM
        Protected Friend Shared ReadOnly csw As IFM
    End Class

    Friend NotInheritable Class IGD
        Friend Shared ReadOnly csx As IGD
    End Class

    Friend NotInheritable Class IGG
        Protected Friend Shared ReadOnly csy As IGG
    End Class

    Friend NotInheritable Class IGL
        Friend Shared ReadOnly csz As IGL
    End Class

    Friend NotInheritable Class IGM
        Protected Friend Shared ReadOnly cta As IGM
    End Class

    Friend NotInheritable Class IHD
        Protected Friend Shared ReadOnly ctb As IHD
    End Class

    Friend NotInheritable Class IHG
        Friend Shared ReadOnly ctc As IHG
    End Class

    Friend NotInheritable Class IHM
        Protected Friend Shared ReadOnly ctd As IHM
    End Class

    Friend NotInheritable Class IID
        Friend Shared ReadOnly cte As IID
        Protected Friend Shared ReadOnly ctf As IID
    End Class
End Namespace
