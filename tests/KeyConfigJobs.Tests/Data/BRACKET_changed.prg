# BRACKET.prg after a change in the host: serial and revision, DIM1.Y nominal, KEYIN1 removed, DIM2 added
part|name=BRACKET|serial=SN-0002|revision=C|guid=6F9619FF-8B86-D011-B42D-00C04FC964FF|DimensionDecimalPlaces=4|MinusTolShowNeg=0
cmd|type=K_DIGITS|digits=3
cmd|type=K_TRACE_FIELD|id=TRACE1|name=K1003|value=LOT-42
cmd|type=1|id=C1|comment=1|line1=DIM1.X/Bore position X, DIM1.Y/Bore position Y
cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1
cmd|type=LOCATION_Y_COMMAND|id=DIM1|dimension=1|location=1|axis=Y|nominal=21|plus=0.2|minus=0.05
cmd|type=K_INDEP_STAT|id=END1
cmd|type=1|id=C2|comment=1|line1=key-in removed
cmd|type=K_FCF|id=FCF1|toggle.165.1=1|657.1=PLN1|toggle.708.1=10|693.1=0.05|694.1=0|687.1=0|toggle.172.1=2
cmd|type=K_DIMENSION|id=DIM2|dimension=1|output=BOTH|units=MM|feat1=CIR2
cmd|type=LOCATION_X_COMMAND|id=DIM2|dimension=1|location=1|axis=X|nominal=30|plus=0.1|minus=0.1
