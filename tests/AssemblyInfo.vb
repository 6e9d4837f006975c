<Assembly: Apartment(Threading.ApartmentState.STA)>
' A test that waits on a window nobody answers fails instead of stopping the run.
<Assembly: Timeout(120000)>
