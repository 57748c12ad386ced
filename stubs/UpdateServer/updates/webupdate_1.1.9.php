1.1.9
NorlaLor 1.1.9
norlalor_update_1.1.9.exe
http://www.product.example/updates/norlalor_update_1.1.9.exe
