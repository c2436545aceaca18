# Example part program for QI_Runtime, in the host stand-in's format (stubs/PCDLRN/PartProgram.vb)
part|name=BRACKET|serial=SN-0001|revision=B|guid=0A1B2C3D|DimensionDecimalPlaces=4
cmd|type=K_TRACE_FIELD|id=TR1|name=K1001|value=4711
cmd|type=K_DIMENSION|id=DIM1|dimension=1|output=BOTH|units=MM|feat1=CIR1
cmd|type=LOCATION_X_COMMAND|id=DIM1|dimension=1|location=1|axis=X|OUTER_TOLERANCE_FIELD.0=0.1|NOMINAL_FIELD.0=0.1|MEASURED_FIELD.0=10|COMMENT_STRING_FIELD.0=10.02
cmd|type=K_MANUAL_ENT|id=DIM2|dimension=1|output=STATS|GEOMETRY_FEATURES_ASSIGNMENT_FIELD.0=DIAM|COMMENT_STRING_FIELD.0=25.013
cmd|type=K_FCF|id=FCF1|toggle.iFIELD_fcCOMMAND_TYPE.1=1|toggle.iFIELD_fcGEO_TYPE.1=1|iFIELD_fcNOMINAL.1=CIR1|iFIELD_fcMAXTOL.1=0.2|iFIELD_fcCHARACTERISTIC.1=0.05
cmd|type=K_START_GMS|id=TEMP1|output=BOTH
cmd|type=DMT_COMMAND_TEMPERATURE_M|id=T1|nominal=20|plus=1|minus=1|measured=20.5
cmd|type=K_END_GMS|id=END1
cmd|type=K_DIMENSION|id=DIM3|dimension=1|output=BOTH|units=MM|feat1=PLN1
cmd|type=LOCATION_Z_COMMAND|id=DIM3|dimension=1|location=1|axis=Z|skipped=1|COMMENT_STRING_FIELD.0=4.9
