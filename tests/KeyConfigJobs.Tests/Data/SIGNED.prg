# BRACKET.prg with the host option MinusTolShowNeg=1 (minus tolerances of key-ins and feature control frames carry their sign), a two-line comment, a true position frame and a toolkit command
part|name=BRACKET|serial=SN-0001|revision=B|guid=6F9619FF-8B86-D011-B42D-00C04FC964FF|DimensionDecimalPlaces=4|MinusTolShowNeg=1
cmd|type=K_DIGITS|digits=3
cmd|type=K_TRACE_FIELD|id=TRACE1|name=K1003|value=LOT-42
cmd|type=1|id=C1|comment=1|line1=DIM1.X/Bore position X|line2=DIM1.Y/Bore position Y
cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1
cmd|type=LOCATION_Y_COMMAND|id=DIM1|dimension=1|location=1|axis=Y|nominal=20|plus=0.2|minus=0.05
cmd|type=K_INDEP_STAT|id=END1
cmd|type=K_MANUAL_ENT|id=KEYIN1|dimension=1|output=BOTH|units=MM|20.1=D|21.1=12.5|22.1=0.02|23.1=-0.01
cmd|type=K_FCF|id=FCF1|toggle.165.1=1|657.1=PLN1|toggle.708.1=10|693.1=0.05|694.1=-0.02|687.1=0|toggle.172.1=2
cmd|type=K_FCF|id=FCF2|toggle.165.1=1|657.1=CIR1|toggle.708.1=2|693.1=0.1|694.1=0|687.1=0|690.1=X|690.2=Y|691.1=5|691.2=7|730.1=|toggle.172.1=2
cmd|type=LR_INTERNAL_CMD|id=TK1
sub|type=K_DIMENSION|id=TKDIM|dimension=1|output=BOTH|units=MM|feat1=PNT1
sub|type=LOCATION_X_COMMAND|id=TKDIM|dimension=1|location=1|axis=X|nominal=5|plus=0.1|minus=0.1
sub|type=K_MANUAL_ENT|id=TKKEY|dimension=1|output=BOTH|units=MM|20.1=A|21.1=30|22.1=0.5|23.1=-0.5
