# Example part program for the measuring host stand-in (format: top of PartProgram.vb)
part|name=BRACKET|serial=SN-0001|revision=B|guid=6F9619FF-8B86-D011-B42D-00C04FC964FF|DimensionDecimalPlaces=3
cmd|type=K_DIGITS|digits=3
cmd|type=K_TRACE_FIELD|id=TRACE1|name=K1001|value=4711
cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1|measured=10.02
cmd|type=LOCATION_Y_COMMAND|id=DIM1|dimension=1|location=1|axis=Y|nominal=20|plus=0.1|minus=0.1|measured=20.15|outtol=0.05
