/* Stands in for CurveParser.dll, GetDecryption(psw, pswchar): the program's decoder of the stored
   database password (c__computer.getdecryption). This stand-in decodes nothing: the buffer psw is left
   as it is (the SQL Server stand-in accepts any password). */
void GetDecryption(char *psw, const char *pswchar) { (void)psw; (void)pswchar; }
