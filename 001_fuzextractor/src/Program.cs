/*
 * Packs and unpacks FUZ containers that hold a LIP block followed by an XWM block, driven from the
 * command line. Main parses the action and file arguments, then calls extractFUZ, createFUZ,
 * insertXWM or insertLIP. These read blocks with getALL, getLIP and getXWM and write with putALL
 * or putFUZ. The layout shared by the readers and the writer is four magic bytes, a 32-bit
 * version, a 32-bit little-endian LIP length at offset 8, the LIP bytes from offset 12, and the
 * XWM bytes filling the rest of the file. No state is shared: every helper opens and closes its
 * own stream.
 */
using System;
using System.IO;
using System.Text;

namespace fuz_extractor
{
    class Program
    {
        /// <summary>
        /// Reads the whole file into one buffer sized from the stream length; used for standalone
        /// LIP and XWM inputs.
        /// </summary>
        static byte[] getALL(FileInfo f)
        {
            FileStream fs = f.OpenRead();
            byte[] buf = new byte[fs.Length];
            fs.Read(buf, 0, (int)fs.Length);
            fs.Close();

            return buf;
        }

        static byte[] getLIP(FileInfo f)
        {
            FileStream fs = f.OpenRead();

            // Skips the magic and version fields to reach the LIP length stored at offset 8.
            fs.Seek(8, SeekOrigin.Begin);
            byte[] buf = new byte[4];
            fs.Read(buf, 0, 4);
            // Assembles the length little-endian: bytes 10 02 00 00 give 16 + 2*256 = 528.
            int lipSize = buf[0] + (buf[1] << 8) + (buf[2] << 16) + (buf[3] << 24);

            byte[] buf2 = new byte[lipSize];
            // The stream now sits at offset 12, so this reads the LIP block and nothing after it.
            fs.Read(buf2, 0, lipSize);

            fs.Close();

            return buf2;
        }

        static byte[] getXWM(FileInfo f)
        {
            FileStream fs = f.OpenRead();

            fs.Seek(8, SeekOrigin.Begin);
            byte[] buf = new byte[4];
            fs.Read(buf, 0, 4);
            int lipSize = buf[0] + (buf[1] << 8) + (buf[2] << 16) + (buf[3] << 24);
            // Jumps over the LIP block, leaving the stream at the start of the XWM data.
            fs.Seek(lipSize, SeekOrigin.Current);

            // XWM is everything after the 12-byte header and the LIP block: a 1000-byte file with
            // lipSize 200 yields 788 bytes starting at offset 212.
            int remaining = (int)fs.Length - 12 - lipSize;
            byte[] buf2 = new byte[remaining];
            fs.Read(buf2, 0, remaining);

            fs.Close();

            return buf2;
        }

        static void putALL(FileInfo f, byte[] buf)
        {
            // FileMode.Create truncates an existing file, so the output replaces it rather than
            // appending.
            FileStream fs = f.Open(System.IO.FileMode.Create);
            fs.Write(buf, 0, buf.Length);
            fs.Close();
        }

        static void putFUZ(FileInfo f, byte[] lip, byte[] xwm)
        {
            FileStream fs = f.Open(System.IO.FileMode.Create);

            // The header written here must match what getLIP and getXWM read: magic, then version,
            // then LIP length, four bytes each.
            var bytes = Encoding.ASCII.GetBytes("FUZE"); // FUZ magic
            fs.Write(bytes, 0, 4);

            bytes = new byte[4];
            // Version is fixed at 1 and written little-endian, giving bytes 01 00 00 00.
            Int32 ver = 1;
            bytes[0] = (byte)(ver & 0xFF);
            bytes[1] = (byte)((ver >> 8) & 0xFF);
            bytes[2] = (byte)((ver >> 16) & 0xFF);
            bytes[3] = (byte)((ver >> 24) & 0xFF);
            fs.Write(bytes, 0, 4);

            // The same four-byte buffer is reused for the length, in the byte order getLIP
            // decodes.
            Int32 lipSize = lip.Length;
            bytes[0] = (byte)(lipSize & 0xFF);
            bytes[1] = (byte)((lipSize >> 8) & 0xFF);
            bytes[2] = (byte)((lipSize >> 16) & 0xFF);
            bytes[3] = (byte)((lipSize >> 24) & 0xFF);
            fs.Write(bytes, 0, 4);

            fs.Write(lip, 0, lip.Length);
            // XWM follows the LIP with no length field of its own; readers derive its size from
            // the file length.
            fs.Write(xwm, 0, xwm.Length);

            fs.Close();
        }

        static void createFUZ(FileInfo fuzFile, FileInfo lipFile, FileInfo xwmFile)
        {
            byte[] lip = getALL(lipFile);
            byte[] xwm = getALL(xwmFile);

            putFUZ(fuzFile, lip, xwm);
        }

        static void extractFUZ(FileInfo fuzFile)
        {
            // Strips the extension so the outputs land beside the FUZ: line.fuz gives line.lip and
            // line.xwm in the same folder.
            string name = fuzFile.FullName.Substring(0, fuzFile.FullName.Length - fuzFile.Extension.Length);
            FileInfo lip = new FileInfo(name + ".lip");
            FileInfo xwm = new FileInfo(name + ".xwm");

            putALL(lip, getLIP(fuzFile));
            putALL(xwm, getXWM(fuzFile));
        }

        static void insertXWM(FileInfo fuzFile, FileInfo xwmFile)
        {
            // The kept LIP block is read from fuzFile before putFUZ truncates that same file;
            // reversing the order would lose it.
            byte[] lip = getLIP(fuzFile);
            byte[] xwm = getALL(xwmFile);

            putFUZ(fuzFile, lip, xwm);
        }

        static void insertLIP(FileInfo fuzFile, FileInfo lipFile)
        {
            byte[] lip = getALL(lipFile);
            // As in insertXWM, the XWM block must be read out before putFUZ recreates fuzFile.
            byte[] xwm = getXWM(fuzFile);

            putFUZ(fuzFile, lip, xwm);
        }

        static void fileMissing(string filetype, string filename)
        {
            Console.WriteLine("Error: Specified {0}-File '{1}' does not exist. This file is required for the selected operation.", filetype, filename);
            Console.WriteLine("Quitting.");
        }

        static void Main(string[] args)
        {
            bool extract = false;
            FileInfo fuz = null;
            FileInfo lip = null;
            FileInfo xwm = null;

            if (args.Length < 2)
            {
                // Inform user about commandline syntax.
                Console.WriteLine("Usage:");
                Console.WriteLine("\tExtract: fuz_extractor -e <Fuz-File>");
                Console.WriteLine("\tCreate:  fuz_extractor -c <Fuz-File> <Lip-File> <Xwm-File>");
                Console.WriteLine("\tInsert:  fuz_extractor -c <Fuz-File> [<Lip-File> or <Xwm-File>]");

                return;
            }

            // -c covers both creating and inserting; which one runs depends on the files given
            // after it.
            if (args[0] == "-e")
            {
                extract = true;
            } else if (args[0] == "-c")
            {
                extract = false;
            } else
            {
                Console.WriteLine("Error: unknown action '{0}'. Please specify valid action (-e or -c).", args[0]);
                Console.WriteLine("Quitting.");

                return;
            }

            if (extract)
            {
                fuz = new FileInfo(args[1]);
                if (!fuz.Exists)
                {
                    fileMissing("FUZ", fuz.FullName);

                    return;
                }

                extractFUZ(fuz);
            } else
            {
                // Up to three arguments after the action are sorted by extension, so their order
                // does not matter; a repeated extension keeps the last one.
                for (int i = 1; i <= 3 && i < args.Length; ++i)
                {
                    FileInfo arg = new FileInfo(args[i]);
                    // Lowercasing lets extensions such as .FUZ or .Lip match.
                    switch (arg.Extension.ToLower())
                    {
                        case ".fuz":
                            fuz = arg;
                            break;
                        case ".xwm":
                            xwm = arg;
                            break;
                        case ".lip":
                            lip = arg;
                            break;
                        default:
                            Console.WriteLine("Error inspecting command-line argument {0} ({1}): Extension unknown. Use 'fuz', 'xwm' or 'lip'.", i, args[i]);
                            Console.WriteLine("Quitting");

                            return;
                    }
                }

                if (fuz == null)
                {
                    Console.WriteLine("Error: No FUZ-File to create or to insert into was specified.");
                    Console.WriteLine("Quitting");

                    return;
                }

                if (lip == null && xwm == null)
                {
                    Console.WriteLine("Error: Neither a LIP-File nor a XWM-File to insert were specified.");
                    Console.WriteLine("Quitting");

                    return;
                }

                if (xwm != null && !xwm.Exists)
                {
                    fileMissing("XWM", xwm.FullName);

                    return;
                }

                if (lip != null && !lip.Exists)
                {
                    fileMissing("LIP", lip.FullName);

                    return;
                }

                // Exactly one of LIP or XWM means an insert, which takes the other block from an
                // existing FUZ, so the FUZ must exist; creating with both does not require it.
                if ((xwm == null && lip != null) || (lip == null && xwm != null))
                {
                    if (!fuz.Exists)
                    {
                        fileMissing("FUZ", fuz.FullName);

                        return;
                    }
                }

                if (lip != null && xwm != null)
                {
                    createFUZ(fuz, lip, xwm);
                } else if (xwm != null)
                {
                    insertXWM(fuz, xwm);
                } else if (lip != null)
                {
                    insertLIP(fuz, lip);
                }
            }
        }
    }
}
