# a part program whose dimension ID is in the GM format (feature letter, number, empty type slot, step, location, name)
part|name=HOUSING|serial=SN-0003|revision=A|guid=0A1B2C3D|DimensionDecimalPlaces=4
cmd|type=K_DIMENSION|id=H0001__1A2_BORE|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=H0001__1A2_BORE|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1
cmd|type=LOCATION_Y_COMMAND|id=H0001__1A2_BORE|dimension=1|location=1|axis=Y|nominal=20|plus=0.1|minus=0.1
