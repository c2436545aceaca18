# a part program whose dimension IDs are in the GM format (feature letter, number, empty type slot, step, location, name);
# the squareness command's M axis takes its characteristic type from the command type
part|name=HOUSING|serial=SN-0003|revision=A|guid=0A1B2C3D|DimensionDecimalPlaces=4
cmd|type=K_DIMENSION|id=H0001__1A2_BORE|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=H0001__1A2_BORE|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1
cmd|type=LOCATION_Y_COMMAND|id=H0001__1A2_BORE|dimension=1|location=1|axis=Y|nominal=20|plus=0.1|minus=0.1
cmd|type=PCDLRN_FORMSQUARENESS|id=H0002__1A2_SQR|dimension=1|output=BOTH|FTAxis.1=M|FTNominal.1=0|FTPlus.1=0.05|FTMinus.1=0
