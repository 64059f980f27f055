''' <summary>
''' Enumerations describe encounter symptom entries: whether an entry is history or examination,
''' what form its answer takes, and which symptom, sign or measurement it records. EnmEncSymptomType
''' gives each prefix a block that starts at a multiple of 200, with members numbered one after
''' another from the block start. The MEA_ members have no block of their own and continue inside
''' the 2200 block. All three enums start at 0, so a variable of any of them that is never assigned
''' holds its zero member.
''' </summary>
Public Enum EncSymptomExamHistType
    ''' <summary>
    ''' History is the zero member, so an unassigned EncSymptomExamHistType reads as History, not as
    ''' "no value".
    ''' </summary>
    History = 0
    Examination = 1
End Enum

''' <summary>
''' Answer formats are numbered 0 to 7 with no gaps, and YesNo is the zero default. Each value is
''' written out explicitly, so a new format needs the next free number, 8.
''' </summary>
Public Enum EnmEncSymptomDiagType
    YesNo = 0
    NormalAbnormal = 1
    PlusValues = 2
    YesNoMulti = 3
    Measurement = 4
    UpDownAbsent = 5
    Trace = 6
    PlusMinus = 7
End Enum

''' <summary>
''' Each value is written out rather than left to position, so members can be reordered without
''' shifting others, but renumbering one changes what that integer converts to. None = 0 lies below
''' every block, so an unassigned variable never names a real finding. For example, 1005 \ 200 = 5
''' places RS_Haemoptysis in the block that starts at 1000.
''' </summary>
Public Enum EnmEncSymptomType
    None = 0
    ''' <summary>
    ''' MH_ block: 200 to 231, consecutive, leaving 232 to 399 free.
    ''' </summary>
    MH_Insomnia = 200
    MH_Anxiety = 201
    MH_Panic_Attacks = 202
    MH_Workplace_Related_Anxiety = 203
    MH_Partnership_Difficulties = 204
    MH_Phobic_Behaviour = 205
    MH_OCD_Behaviour = 206
    MH_Financial_Difficulties = 207
    MH_Depression = 208
    MH_Suicidal_Ideation = 209
    MH_Delusions = 210
    MH_Impaired_Concentration = 211
    MH_Low_Self_Esteem = 212
    MH_Hallucinations = 213
    MH_Paranoid_Symptoms = 214
    MH_Substance_Abuse = 215
    MH_Appearance = 216
    MH_Behaviour = 217
    MH_Conversation_and_Speech = 218
    MH_Mood_and_Affect = 219
    MH_Thought_processing = 220
    MH_Thought_content = 221
    MH_Perception = 222
    MH_Consciousness = 223
    MH_Orientation = 224
    MH_Short_term_Memory = 225
    MH_Long_term_Memory = 226
    MH_Cognition = 227
    MH_Insight = 228
    MH_Judgement = 229
    MH_Rapport = 230
    MH_Behavioural_risk = 231
    ''' <summary>
    ''' CNS_ block: 400 to 427.
    ''' </summary>
    CNS_Headache = 400
    CNS_Blackouts = 401
    CNS_Convulsions = 402
    CNS_Tremor = 403
    CNS_Speech_Problems = 404
    CNS_Incoordination = 405
    CNS_Disorientation = 406
    CNS_Cranial_Nerves = 407
    CNS_Motor_System = 408
    CNS_Sensation = 409
    CNS_Tone = 410
    ''' <summary>
    ''' CNSE_Tremor (411) and CNS_Tremor (403) are separate values, so converting one name never
    ''' yields the other's number.
    ''' </summary>
    CNSE_Tremor = 411
    CNS_Coordination = 412
    CNS_Gait = 413
    CNS_Romberg = 414
    CNS_Reflexes = 415
    ''' <summary>
    ''' Reflex members come in Left/Right pairs with Left on the even value, e.g. CNS_Left_KJ 422
    ''' and CNS_Right_KJ 423.
    ''' </summary>
    CNS_Left_SJ = 416
    CNS_Right_SJ = 417
    CNS_Left_BJ = 418
    CNS_Right_BJ = 419
    CNS_Left_TJ = 420
    CNS_Right_TJ = 421
    CNS_Left_KJ = 422
    CNS_Right_KJ = 423
    CNS_Left_AJ = 424
    CNS_Right_AJ = 425
    CNS_Left_Plantars = 426
    CNS_Right_Plantars = 427
    ''' <summary>
    ''' ENT_ block: 600 to 635.
    ''' </summary>
    ENT_Ear_Ache = 600
    ENT_Hearing_Loss = 601
    ENT_Tinnitus = 602
    ENT_Ear_Discharge = 603
    ENT_Vertigo = 604
    ENT_Rhinorrhoea = 605
    ENT_Epistaxis = 606
    ENT_Nasal_Obstruction = 607
    ENT_Facial_Pain = 608
    ENT_Sore_Throat = 609
    ENT_Dysphonia = 610
    ''' <summary>
    ''' The six Left members 611 to 616 mirror the Right members 617 to 622 in the same order, so
    ''' each Right value is its Left value plus 6, e.g. ENT_Left_Rinne 612 and ENT_Right_Rinne 618.
    ''' </summary>
    ENT_Left_Hearing = 611
    ENT_Left_Rinne = 612
    ENT_Left_Tympanic_Membrane = 613
    ENT_Left_Ext_Aud_Canal = 614
    ENT_Left_Pinna = 615
    ENT_Left_Webers = 616
    ENT_Right_Hearing = 617
    ENT_Right_Rinne = 618
    ENT_Right_Tympanic_Membrane = 619
    ENT_Right_Ext_Aud_Canal = 620
    ENT_Right_Pinna = 621
    ENT_Right_Webers = 622
    ENT_Nasal_Saptum = 623
    ENT_Nasal_Passage = 624
    ENT_Mouth = 625
    ENT_Pharynx = 626
    ENT_Larynx = 627
    ENT_Thyroid_Nodules = 628
    ENT_Thyroid_Tenderness = 629
    ENT_Thyroid_Goitre = 630
    ENT_Hearing = 631
    ENT_Tympanic_Membrane = 632
    ENT_TM_Perforation = 633
    ''' <summary>
    ''' ENTE_Ear_Discharge is 634, distinct from ENT_Ear_Discharge at 603.
    ''' </summary>
    ENTE_Ear_Discharge = 634
    ENT_Otitis_Externa = 635
    ''' <summary>
    ''' CVS_ block: 800 to 830.
    ''' </summary>
    CVS_Central_Chest_Pain = 800
    CVS_Angina_with_Exercise = 801
    CVS_Atypical_Angina = 802
    CVS_Exertional_Dyspnoea = 803
    CVS_Nocturnal_Dyspnoea = 804
    CVS_Orthopnoea = 805
    CVS_Palpitations = 806
    CVS_Dependent_Oedema = 807
    CVS_Claudication = 808
    CVS_Syncopal_episodes = 809
    CVS_Heart_Sounds = 810
    CVS_Apex_Beat = 811
    CVS_Murmurs = 812
    CVS_Oedema = 813
    CVS_Pallor = 814
    CVS_JVP = 815
    CVS_Pulses = 816
    ''' <summary>
    ''' Sided pulses alternate from 817, Left odd and Right even, e.g. CVS_Left_Femoral_Pulse 823
    ''' and CVS_Right_Femoral_Pulse 824.
    ''' </summary>
    CVS_Left_Carotid_Pulse = 817
    CVS_Right_Carotid_Pulse = 818
    CVS_Left_Brachial_Pulse = 819
    CVS_Right_Brachial_Pulse = 820
    CVS_Left_Radial_Pulse = 821
    CVS_Right_Radial_Pulse = 822
    CVS_Left_Femoral_Pulse = 823
    CVS_Right_Femoral_Pulse = 824
    CVS_Left_Popliteal_Pulse = 825
    CVS_Right_Popliteal_Pulse = 826
    CVS_Left_Post_Tibial_Pulse = 827
    CVS_Right_Post_Tibial_Pulse = 828
    CVS_Left_Dor_Pedis_Pulse = 829
    CVS_Right_Dor_Pedis_Pulse = 830
    ''' <summary>
    ''' RS_ block: 1000 to 1021.
    ''' </summary>
    RS_Cough = 1000
    RS_Thoracic_Chest_Pain = 1001
    RS_Dyspnoea = 1002
    RS_Wheeze = 1003
    ''' <summary>
    ''' RS_Orthopnoea 1004 and CVS_Orthopnoea 805 share a suffix but not a value, and the same holds
    ''' for RS_Dysphonia 1006 and ENT_Dysphonia 610.
    ''' </summary>
    RS_Orthopnoea = 1004
    RS_Haemoptysis = 1005
    RS_Dysphonia = 1006
    RS_Sputum_production = 1007
    RS_Asbestos_Exposure = 1008
    RS_Tacchypnoea = 1009
    RS_Cyanosis_Central = 1010
    RS_Recession = 1011
    RS_Clubbing = 1012
    RS_TML = 1013
    RS_Hyperinflation = 1014
    RS_Tenderness = 1015
    RS_Auscultation = 1016
    RS_RUB = 1017
    RS_Wheezes = 1018
    RS_Absent_Breath_Sounds = 1019
    RS_Crackles = 1020
    RS_Vocal_Resonance = 1021
    ''' <summary>
    ''' GIT_ block: 1200 to 1228.
    ''' </summary>
    GIT_Abdominal_Pain = 1200
    GIT_Nausea = 1201
    GIT_Vomiting = 1202
    GIT_Diarrhoea = 1203
    GIT_Anorexia = 1204
    GIT_Oesophageal_Reflux = 1205
    GIT_Dysphagia = 1206
    GIT_Haematemesis = 1207
    GIT_Alteration_in_bowel_habit = 1208
    GIT_Constipation = 1209
    GIT_Bleeding_haemorrhoids = 1210
    GIT_Prolapsing_haemorrhoids = 1211
    GIT_Proctalgia = 1212
    GIT_Anal_Pruritis = 1213
    GIT_Bright_PR_bleeding = 1214
    GIT_Melaena = 1215
    GIT_Tenderness = 1216
    GIT_Masses = 1217
    GIT_Ascites = 1218
    GIT_Splenomegaly = 1219
    GIT_Hepatomegaly = 1220
    GIT_Distension = 1221
    GIT_Bowel_Sounds = 1222
    GIT_Jaundice = 1223
    GIT_Spider_Naevi = 1224
    GIT_Hernia = 1225
    GIT_Rectal_Exam = 1226
    GIT_Oral_Exam = 1227
    GIT_Nutrition = 1228
    ''' <summary>
    ''' Sk_ block: 1400 to 1407, the smallest block.
    ''' </summary>
    Sk_Rash = 1400
    Sk_Itch = 1401
    Sk_Lump = 1402
    Sk_Mole = 1403
    Sk_Skin_Lesion = 1404
    Sk_Fissure = 1405
    Sk_Nail_change = 1406
    Sk_Skin_Infection = 1407
    ''' <summary>
    ''' Ey_ block: 1600 to 1622.
    ''' </summary>
    Ey_Visual_deterioration = 1600
    Ey_Eye_redness = 1601
    Ey_Eye_watering = 1602
    Ey_Eye_discharge = 1603
    Ey_Eye_irritation = 1604
    Ey_Eye_pain = 1605
    Ey_FB_in_eye = 1606
    Ey_Diplopia = 1607
    Ey_Floaters = 1608
    Ey_Flashes = 1609
    Ey_Iritis = 1610
    ''' <summary>
    ''' Ey_Redness 1611 is separate from Ey_Eye_redness 1601.
    ''' </summary>
    Ey_Redness = 1611
    Ey_Corneal_Ulcer = 1612
    Ey_Corneal_Foreign_Body = 1613
    Ey_Conjunctivitis = 1614
    Ey_Pterygium = 1615
    Ey_Ptosis = 1616
    Ey_Cataract = 1617
    Ey_Papilloedema = 1618
    Ey_Retinopathy = 1619
    Ey_Visual_Fields = 1620
    Ey_Nystagmus = 1621
    Ey_PERLA = 1622
    ''' <summary>
    ''' GU_ block: 1800 to 1842, the widest range of any prefix.
    ''' </summary>
    GU_Dysuria = 1800
    GU_Nocturia = 1801
    GU_Frequency = 1802
    GU_Haematuria = 1803
    GU_Loin_Pain = 1804
    GU_Urinary_Urgency = 1805
    GU_Stress_Incontinence = 1806
    GU_Testicular_Pain = 1807
    GU_Impotence = 1808
    GU_Erectile_Dysfunction = 1809
    GU_Prostatism = 1810
    GU_Polymennorhoea = 1811
    GU_Menorrhagia = 1812
    GU_Dysmenorrhoea = 1813
    GU_Oligomenorrhoea = 1814
    GU_Intermenstrual_Bleeding = 1815
    GU_Vaginal_Discharge = 1816
    GU_Vulval_Pruritis = 1817
    GU_Post_Coital_Bleeding = 1818
    GU_Amenorrhoea = 1819
    GU_Post_Menopausal_Bleeding = 1820
    GU_Vulva = 1821
    GU_Vagina = 1822
    GU_Cervix = 1823
    GU_Uterus = 1824
    ''' <summary>
    ''' Sided GU_ members alternate from 1825 to 1836, Left odd and Right even, e.g.
    ''' GU_Left_Loin_Mass 1829 and GU_Right_Loin_Mass 1830.
    ''' </summary>
    GU_Left_Fornix_Mass = 1825
    GU_Right_Fornix_Mass = 1826
    GU_Left_Fornix_Tenderness = 1827
    GU_Right_Fornix_Tenderness = 1828
    GU_Left_Loin_Mass = 1829
    GU_Right_Loin_Mass = 1830
    GU_Left_Loin_Tenderness = 1831
    GU_Right_Loin_Tenderness = 1832
    GU_Left_Testicular_Tenderness = 1833
    GU_Right_Testicular_Tenderness = 1834
    GU_Left_Testicular_Lump = 1835
    GU_Right_Testicular_Lump = 1836
    GU_Prostate_Enlargement = 1837
    GU_Prostate_Tenderness = 1838
    GU_Varicocele = 1839
    GU_Hydrocele = 1840
    GU_Penile_Warts = 1841
    GU_Urethral_Discharge = 1842
    ''' <summary>
    ''' Br_ block: 2000 to 2013. The unsided Br_Breast_Lump 2000 comes first, and from 2006 on the
    ''' sided members alternate Left even, Right odd.
    ''' </summary>
    Br_Breast_Lump = 2000
    Br_Left_Breast_Lump = 2001
    Br_Right_Breast_Lump = 2002
    Br_Mastalgia = 2003
    Br_Breast_Discharge = 2004
    Br_Nipple_Crusting = 2005
    Br_Left_Breast_Redness = 2006
    Br_Right_Breast_Redness = 2007
    Br_Left_Breast_Discharge = 2008
    Br_Right_Breast_Discharge = 2009
    Br_Left_Breast_Swelling = 2010
    Br_Right_Breast_Swelling = 2011
    Br_Left_Breast_Tethering = 2012
    Br_Right_Breast_Tethering = 2013
    ''' <summary>
    ''' Lymph_Lymph_Nodes 2200 is the unsided entry. The Left sites 2201 to 2209 and the Right sites
    ''' 2210 to 2218 follow in the same order, so Right = Left + 9, e.g. Lymph_Left_Axilla 2207 and
    ''' Lymph_Right_Axilla 2216.
    ''' </summary>
    Lymph_Lymph_Nodes = 2200
    Lymph_Left_Occpital = 2201
    Lymph_Left_Sub_Mandibular = 2202
    Lymph_Left_Jugulo_Diagastric = 2203
    Lymph_Left_Posterior_Triangle = 2204
    Lymph_Left_Anterior_Triangle = 2205
    Lymph_Left_Supra_Claviular = 2206
    Lymph_Left_Axilla = 2207
    Lymph_Left_Trochlear = 2208
    Lymph_Left_Inguinal = 2209
    Lymph_Right_Occpital = 2210
    Lymph_Right_Sub_Mandibular = 2211
    Lymph_Right_Jugulo_Diagastric = 2212
    Lymph_Right_Posterior_Triangle = 2213
    Lymph_Right_Anterior_Triangle = 2214
    Lymph_Right_Supra_Claviular = 2215
    Lymph_Right_Axilla = 2216
    Lymph_Right_Trochlear = 2217
    Lymph_Right_Inguinal = 2218
    ''' <summary>
    ''' MEA_ continues at 2219 straight after Lymph_Right_Inguinal. Because 2219 \ 200 = 11, the
    ''' same quotient as the Lymph_ members, the block number alone cannot separate the two
    ''' prefixes.
    ''' </summary>
    MEA_Neck_Circumference = 2219
    MEA_Upper_Waist = 2220
    MEA_BP_Systolic = 2221
    MEA_BP_Diastolic = 2222
    MEA_Pulse = 2223
    MEA_Temperature = 2224
    MEA_Respiratory_Rate = 2225
    MEA_Height = 2226
    MEA_Weight = 2227
    MEA_BMI = 2228
    MEA_Chest_Inspiration = 2229
    MEA_Chest_Expiration = 2230
    MEA_Abdomen = 2231
    MEA_Hip = 2232
    MEA_Waist = 2233
    MEA_Hip_Waist_Ratio = 2234
    MEA_Right_Vision_With_Glasses = 2235
    MEA_Left_Vision_With_Glasses = 2236
    MEA_Right_Vision_Without_Glasses = 2237
    MEA_Left_Vision_Without_Glasses = 2238
    MEA_Left_Eye_Pressure = 2239
    MEA_Right_Eye_Pressure = 2240
    MEA_Ischiara = 2241
    MEA_HDL = 2242
    MEA_LDL = 2243
    MEA_BSL = 2244
    MEA_Head_Circumference = 2245
    MEA_Length = 2246
    MEA_Triglycerides = 2247
    MEA_Total_Cholestrol = 2248
    ''' <summary>
    ''' The MEA_URIN_ members take 2249 to 2258, a run of ten at the end of the enum.
    ''' </summary>
    MEA_URIN_Blood = 2249
    MEA_URIN_Glucose = 2250
    MEA_URIN_Leucocytes = 2251
    MEA_URIN_Protein = 2252
    MEA_URIN_Bilirubin = 2253
    MEA_URIN_Nitrites = 2254
    MEA_URIN_Ketones = 2255
    MEA_URIN_Urobilinogen = 2256
    MEA_URIN_PH = 2257
    MEA_URIN_SP_Gravity = 2258
End Enum
