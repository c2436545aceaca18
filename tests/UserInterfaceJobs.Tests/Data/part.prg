# Part program for the operator program's tests, in the host stand-in's format
# (QI_Runtime reads the measured value from the comment string field)
part|name=BRACKET|serial=SN-0001|revision=B|guid=0A1B2C3D
cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|nominal=10|plus=0.1|minus=0.1|measured=10.02|outtol=0|COMMENT_STRING_FIELD.0=10.02
cmd|type=LOCATION_Y_COMMAND|id=DIM1|dimension=1|location=1|axis=Y|nominal=5|plus=0.1|minus=0.1|measured=5.3|outtol=0.2|COMMENT_STRING_FIELD.0=5.3
