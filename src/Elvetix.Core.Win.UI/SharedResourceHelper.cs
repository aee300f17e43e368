/*
 * Exposes embedded images, icons, layout text, a sound stream and report data through static
 * read-only properties, so UI code fetches each resource by a name held in one place. Each
 * property reads one property of the SharedResources or FilesResource resource classes and returns
 * it unchanged. Nothing here caches, converts or checks a value. The two profile-image method
 * pairs are the only members that compute anything: they reject an empty colour string, replace
 * the Color.Empty marker with a default border, and pass fixed sizes to the helper's
 * GetIntraProfileImage. Nested static classes hold the values that are not Image: Icons,
 * DockLayouts, Sounds and Reports. There is no shared state and no required call order.
 */
using System;
using System.Drawing;
using System.IO;
using Elvetix.Core.Win.UI.Properties;

namespace Elvetix.Core.Win.UI
{
#pragma warning disable 1591
    public class SharedResourceHelper
    {
        /// <summary>
        /// The 500x334 comes only from the getter's name; this property neither measures nor
        /// resizes the image, so the name and the embedded picture can drift apart without any
        /// error.
        /// </summary>
        public static Image ZenneRixDesktopSplashScreen_500x334
        {
            get { return SharedResources.ZenneRixDesktopSplashScreen; }
        }

        /// <summary>
        /// Passes Color.Empty so the two-argument overload picks the default grey border. A null or
        /// empty colour string still yields null, exactly as in the overload it calls.
        /// </summary>
        public static Image GetLargeProfileImage(string color)
        {
            return GetLargeProfileImage(color, Color.Empty);
        }

        /// <summary>
        /// Builds a 32x32 profile image from a colour string and a border colour. Only null and ""
        /// are rejected; whitespace or any other text goes to the helper unchanged, and the helper
        /// decides how to read it. A null result means no colour was given, so callers must handle
        /// null rather than expect a blank image.
        /// </summary>
        public static Image GetLargeProfileImage(string color, Color borderColor)
        {
            // Exits before any drawing: GetLargeProfileImage(null) and GetLargeProfileImage("")
            // both return null without calling the helper.
            if (string.IsNullOrEmpty(color))
            {
                return null;
            }

            // Color.Empty is the "use the default" marker. Color equality compares the colour's
            // name and how it was created as well as its ARGB value, so only Color.Empty itself
            // matches here. Color.FromArgb(0, 0, 0, 0), which is also zero in every channel, is
            // kept as a fully transparent border and is not replaced.
            if (borderColor == Color.Empty)
            {
                // FromArgb with three arguments sets alpha to 255, so the default is an opaque
                // grey with red, green and blue each 81 of 255 (#515151). The small overload uses
                // the same value, so both sizes get matching borders.
                borderColor = Color.FromArgb(81, 81, 81);
            }

            // The large call passes size 32x32, the integer 2 and a Padding of 2 on all four
            // sides; the small call passes 16x16, 1 and Padding 1. Each number here is exactly
            // double its small counterpart (2/32 = 1/16 = 1/16), so the two sizes keep the same
            // proportions. Changing one set of numbers without the other makes the two sizes look
            // different.
            return ZenneRixUiHelper.GetIntraProfileImage(color, new Size(32, 32), borderColor, 2, new System.Windows.Forms.Padding(2, 2, 2, 2));
        }

        /// <summary>
        /// Small counterpart of the one-argument large overload: it forwards Color.Empty so the
        /// overload below chooses the default border.
        /// </summary>
        public static Image GetSmallProfileImage(string color)
        {
            return GetSmallProfileImage(color, Color.Empty);
        }

        /// <summary>
        /// Same checks and the same default border as the large version, with every drawing
        /// argument halved; the worked numbers are at the large call.
        /// </summary>
        public static Image GetSmallProfileImage(string color, Color borderColor)
        {
            // A null or empty colour gives null here too, so for the same input the small and
            // large methods both return null.
            if (string.IsNullOrEmpty(color))
            {
                return null;
            }

            // Same marker test as the large overload: only Color.Empty triggers the default, not a
            // transparent colour built with FromArgb.
            if (borderColor == Color.Empty)
            {
                borderColor = Color.FromArgb(81, 81, 81);
            }

            // Passes 16x16, the integer 1 and Padding(1, 1, 1, 1), which is the same as new
            // Padding(1). By this point the border is either the caller's colour or the default
            // grey set just above.
            return ZenneRixUiHelper.GetIntraProfileImage(color, new Size(16, 16), borderColor, 1, new System.Windows.Forms.Padding(1, 1, 1, 1));
        }

        /// <summary>
        /// Public names spell out HighContrast while the resources shorten it to DarkHC; search
        /// SharedResources for the short form when tracing this getter and the many like it below.
        /// </summary>
        public static Image Recipient_Add_Dark_HighContrast_32x32
        {
            get { return SharedResources.Recipient_Add_DarkHC_32x32; }
        }

        /// <summary>
        /// Reads a Location resource, the same family that the Recip_Place getters further down
        /// draw on.
        /// </summary>
        public static Image Location_Add_Dark_HighContrast_32x32
        {
            get { return SharedResources.Location_Add_DarkHC_32x32; }
        }

        /// <summary>
        /// The name says 32x32 but the resource is Recipient_Dark_Large; the getter passes on
        /// whatever that resource holds without checking its size.
        /// </summary>
        public static Image Recip_Person_Dark_32x32
        {
            get { return SharedResources.Recipient_Dark_Large; }
        }
        public static Image Recip_Person_Dark_HighContrast_32x32
        {
            get { return SharedResources.Recipient_DarkHC_32x32; }
        }
        /// <summary>
        /// Reads Recipient_Small, whose name has no theme word, while the Light small getter below
        /// reads Person_Light_Small, so the dark and light small person images come from
        /// differently named resources.
        /// </summary>
        public static Image Recip_Person_Dark_Small
        {
            get { return SharedResources.Recipient_Small; }
        }
        public static Image Recip_Person_Dark_HighContrast_Small
        {
            get { return SharedResources.Recipient_DarkHC_Small; }
        }

        /// <summary>
        /// Reads Person_Light_Small rather than a Recipient_ resource, so replacing the Recipient
        /// images leaves this getter unchanged.
        /// </summary>
        public static Image Recip_Person_Light_Small
        {
            get { return SharedResources.Person_Light_Small; }
        }

        //Recip -> Place
        public static Image Recip_Place_Dark_Small
        {
            // The Recip_Place getters read Location-named resources, as the comment above notes;
            // the 2 in Location2_Small is part of the resource name.
            get { return SharedResources.Location2_Small; }
        }
        public static Image Recip_Place_Dark_HighContrast_Small
        {
            // Only this high-contrast small place image keeps the Recip_Place name in its
            // resource; the other four in the group read Location resources.
            get { return SharedResources.Recip_Place_DarkHC_Small; }
        }
        public static Image Recip_Place_Light_Small
        {
            get { return SharedResources.Location_Light_Small; }
        }

        public static Image Recip_Place_Dark_32x32
        {
            // The 32x32 place pair reads Location_Dark_32x32 and Location_DarkHC_32x32; this group
            // has no Light 32x32 getter, only a Light small one.
            get { return SharedResources.Location_Dark_32x32; }
        }
        public static Image Recip_Place_Dark_HighContrast_32x32
        {
            get { return SharedResources.Location_DarkHC_32x32; }
        }
        //end Recip -> Place

        //RecipLoc
        public static Image RecipLoc_Dark_Small
        {
            // Reads RecipLoc_Small, which has no theme word, although the getter's name says Dark;
            // every other getter in this group keeps the theme word in its resource name.
            get { return SharedResources.RecipLoc_Small; }
        }
        public static Image RecipLoc_Dark_32x32
        {
            get { return SharedResources.RecipLoc_Dark_32x32; }
        }
        public static Image RecipLoc_Dark_HighContrast_Small
        {
            get { return SharedResources.RecipLoc_DarkHC_Small; }
        }
        public static Image RecipLoc_Dark_HighContrast_32x32
        {
            get { return SharedResources.RecipLoc_DarkHC_32x32; }
        }
        public static Image RecipLoc_Light_Small
        {
            get { return SharedResources.RecipLoc_Light_Small; }
        }
        /// <summary>
        /// Single 48x48 image with no theme variants; getter and resource share the same name.
        /// </summary>
        public static Image RecipLocIcon_48x48
        {
            get { return SharedResources.RecipLocIcon_48x48; }
        }
        //end RecipLoc

        public static Image ReceiveButton_Large
        {
            // The large receive button reads ReceiveVerify_32x32 while the small one reads a
            // differently named button resource, so the two sizes are separate images and can be
            // replaced independently.
            get { return SharedResources.ReceiveVerify_32x32; }
        }

        public static Image ReceiveButton_Small
        {
            get { return SharedResources.ZenneRixReceiveButton_Small; }
        }

        /// <summary>
        /// As with receive, the large and small sort buttons come from two unrelated resource
        /// names, Sort_32x32 here and a ...SortButton_Small resource below.
        /// </summary>
        public static Image SortButton_Large
        {
            get { return SharedResources.Sort_32x32; }
        }

        public static Image SortButton_Small
        {
            get { return SharedResources.ZenneRixSortButton_Small; }
        }

        /// <summary>
        /// Both to-do button sizes read resources with the same prefix as their getter, unlike the
        /// receive and sort pairs above.
        /// </summary>
        public static Image ToDoButton_Large
        {
            get { return SharedResources.ZenneRixToDoButton_Large; }
        }

        public static Image ToDoButton_Small
        {
            get { return SharedResources.ZenneRixToDoButton_Small; }
        }

        /// <summary>
        /// Single-sort and multi-sort have only large getters; no small counterpart is declared in
        /// this class.
        /// </summary>
        public static Image SingleSortButton_Large
        {
            get { return SharedResources.SingleSort_32x32; }
        }

        public static Image MultiSortButton_Large
        {
            get { return SharedResources.MultiSort_32x32; }
        }

        public static Image PreferencesButton_Large
        {
            get { return SharedResources.Preferences_32x32; }
        }

        /// <summary>
        /// Here Large maps to a _32x32 resource and Small to a _16x16 one; the next getter is the
        /// small half of the pair.
        /// </summary>
        public static Image ReportsButton_Large
        {
            get { return SharedResources.ZenneRixReportsButton_32x32; }
        }
        public static Image ReportsButton_Small
        {
            get { return SharedResources.ZenneRixReportsButton_16x16; }
        }

        public static Image SearchButton_Large
        {
            get { return SharedResources.SearchButton_32x32; }
        }

        /// <summary>
        /// Start and stop screen designer are two separate resources; a caller showing one toggle
        /// button reads whichever getter matches its current state.
        /// </summary>
        public static Image StartScreenDesigner_Large
        {
            get { return SharedResources.StartScreenDesignerButton_32x32; }
        }

        public static Image StopScreenDesigner_Large
        {
            get { return SharedResources.StopScreenDesignerButton_32x32; }
        }

        public static Image ScreenLayoutsButton_Large
        {
            get { return SharedResources.ZenneRixScreenLayout_Button_Large; }
        }

        public static Image ZenneRixWebButton_Large
        {
            get { return SharedResources.ZenneRixWebButton_Large; }
        }

        /// <summary>
        /// Reads ExitButton_32x32, which is a different resource from the one Exit_Large reads
        /// further down (Exit_32x32).
        /// </summary>
        public static Image ExitButton_Large
        {
            get { return SharedResources.ExitButton_32x32; }
        }

        public static Image LogOffButton_Large
        {
            get { return SharedResources.ZenneRixLogOffButton_Large; }
        }

        public static Image ZenneRixLabelDesignerButton_Large
        {
            get { return SharedResources.ZenneRixLabelDesignerButton_Large; }
        }

        public static Image ZenneRixLabelDesignerButton_Small
        {
            get { return SharedResources.ZenneRixLabelDesignerButton_Small; }
        }

        public static Image ZenneRixRecipientButton_Small
        {
            get { return SharedResources.ZenneRixRecipientButton_Small; }
        }

        public static Image Copy_Small
        {
            get { return SharedResources.Copy_Small; }
        }

        /// <summary>
        /// Copy_Large maps to Copy_32x32 while Copy_Small keeps the same name as its resource.
        /// </summary>
        public static Image Copy_Large
        {
            get { return SharedResources.Copy_32x32; }
        }

        /// <summary>
        /// Dark and Light high-contrast 16x16 flags are separate resources; there is no plain Dark
        /// small flag getter.
        /// </summary>
        public static Image Flag_Dark_HighContrast_Small
        {
            get { return SharedResources.Flag_DarkHC_16x16; }
        }

        public static Image Flag_Light_HighContrast_Small
        {
            get { return SharedResources.Flag_LightHC_16x16; }
        }
        /// <summary>
        /// The name carries no theme word, but the getter reads the dark high-contrast flag,
        /// Flag_DarkHC_32x32.
        /// </summary>
        public static Image Flag_32x32
        {
            get { return SharedResources.Flag_DarkHC_32x32; }
        }
        public static Image Flag_Recipient_Large
        {
            get { return SharedResources.Flag_Recipient_Large; }
        }
        public static Image Flag_Recipient_Small
        {
            get { return SharedResources.Flag_Recipient_Small; }
        }
        /// <summary>
        /// The Flag_Person, Flag_Location and Flag_Asset 24x16 getters each come in Light, Dark and
        /// dark high-contrast forms, one resource per getter, nine in all.
        /// </summary>
        public static Image Flag_Person_Light_24x16
        {
            get { return SharedResources.Flag_Person_Light_24x16; }
        }
        public static Image Flag_Person_Dark_24x16
        {
            get { return SharedResources.Flag_Person_Dark_24x16; }
        }
        public static Image Flag_Person_Dark_HighContrast_24x16
        {
            get { return SharedResources.Flag_Person_DarkHC_24x16; }
        }

        //Flag->place
        public static Image Flag_Location_Light_24x16
        {
            // In the Flag->place group the getters keep Location in their names, matching the
            // resources, unlike the Recip_Place group above, which renames Location to Place.
            get { return SharedResources.Flag_Location_Light_24x16; }
        }
        public static Image Flag_Location_Dark_24x16
        {
            get { return SharedResources.Flag_Location_Dark_24x16; }
        }
        public static Image Flag_Location_Dark_HighContrast_24x16
        {
            get { return SharedResources.Flag_Location_DarkHC_24x16; }
        }
        //end Flag->place

        public static Image Flag_Asset_Light_24x16
        {
            get { return SharedResources.Flag_Asset_Light_24x16; }
        }
        public static Image Flag_Asset_Dark_24x16
        {
            get { return SharedResources.Flag_Asset_Dark_24x16; }
        }
        public static Image Flag_Asset_Dark_HighContrast_24x16
        {
            get { return SharedResources.Flag_Asset_DarkHC_24x16; }
        }
        /// <summary>
        /// Asset flags also have Large and Small forms whose resources share the getter names
        /// exactly.
        /// </summary>
        public static Image Flag_Asset_Large
        {
            get { return SharedResources.Flag_Asset_Large; }
        }
        public static Image Flag_Asset_Small
        {
            get { return SharedResources.Flag_Asset_Small; }
        }

        /// <summary>
        /// The getter reverses the word order of its resource, AssetFlag_Add_DarkHC_32x32; the next
        /// getter does the same with RecipientFlag.
        /// </summary>
        public static Image FlagAsset_Add_32x32
        {
            get { return SharedResources.AssetFlag_Add_DarkHC_32x32; }
        }

        public static Image FlagRecipient_Add_32x32
        {
            get { return SharedResources.RecipientFlag_Add_DarkHC_32x32; }
        }

        /// <summary>
        /// Red high-contrast flag, exposed only at 16x16.
        /// </summary>
        public static Image Flag_Red_HighContrast_16x16
        {
            get { return SharedResources.Flag_RedHC_16x16; }
        }

        /// <summary>
        /// Green arrows come in up and down at 32x32 and 16x16; all four getters share names with
        /// their resources.
        /// </summary>
        public static Image GreenArrow_Up_32x32
        {
            get { return SharedResources.GreenArrow_Up_32x32; }
        }

        public static Image GreenArrow_Down_32x32
        {
            get { return SharedResources.GreenArrow_Down_32x32; }
        }

        public static Image GreenArrow_Up_16x16
        {
            get { return SharedResources.GreenArrow_Up_16x16; }
        }

        public static Image GreenArrow_Down_16x16
        {
            get { return SharedResources.GreenArrow_Down_16x16; }
        }

        /// <summary>
        /// Reads the dark high-contrast Add_DarkHC_16x16_Small, while Add_Small below reads the
        /// plain Add_16x16; despite similar names, the two return different images.
        /// </summary>
        public static Image Add_16x16_Small
        {
            get { return SharedResources.Add_DarkHC_16x16_Small; }
        }

        public static Image Add_Small
        {
            get { return SharedResources.Add_16x16; }
        }

        /// <summary>
        /// Add_Large maps to Add_32x32, completing the plain add pair with Add_Small.
        /// </summary>
        public static Image Add_Large
        {
            get { return SharedResources.Add_32x32; }
        }

        /// <summary>
        /// The resource name is lower-case delete_16x16 while the large one is Delete_32x32. C#
        /// member names are case-sensitive, so the exact casing must be kept when referring to
        /// either.
        /// </summary>
        public static Image Delete_Small
        {
            get { return SharedResources.delete_16x16; }
        }

        public static Image Delete_Large
        {
            get { return SharedResources.Delete_32x32; }
        }

        /// <summary>
        /// Submit at 24x24 exists in a plain and a dark high-contrast form; a 48x48 submit getter
        /// appears further down and reads SubmitIcon_48x48.
        /// </summary>
        public static Image Submit_24x24
        {
            get { return SharedResources.Submit_24x24; }
        }

        public static Image Submit_Dark_HighContrast_24x24
        {
            get { return SharedResources.Submit_DarkHC_24x24; }
        }

        /// <summary>
        /// Lookup has Light, Dark and dark high-contrast small forms; the high-contrast resource
        /// uses the DarkHC spelling.
        /// </summary>
        public static Image Lookup_Light_Small
        {
            get { return SharedResources.Lookup_Light_Small; }
        }

        public static Image Lookup_Dark_Small
        {
            get { return SharedResources.Lookup_Dark_Small; }
        }

        public static Image Lookup_Dark_HighContrast_Small
        {
            get { return SharedResources.Lookup_DarkHC_Small; }
        }

        /// <summary>
        /// The item-variable "apply to all" images come only in Dark and Light small forms, with no
        /// high-contrast variant here.
        /// </summary>
        public static Image ApplyItemVarsToAllItems_Dark_Small
        {
            get { return SharedResources.ApplyItemVarsToAllItems_Dark_Small; }
        }

        public static Image ApplyItemVarsToAllItems_Light_Small
        {
            get { return SharedResources.ApplyItemVarsToAllItems_Light_Small; }
        }

        /// <summary>
        /// History is exposed only in dark high contrast, at 16x16, 32x32 and 20x20.
        /// </summary>
        public static Image History_Dark_HighContrast_16x16
        {
            get { return SharedResources.History_DarkHC_16x16; }
        }

        public static Image History_Dark_HighContrast_32x32
        {
            get { return SharedResources.History_DarkHC_32x32; }
        }

        public static Image History_Dark_HighContrast_20x20
        {
            get { return SharedResources.History_DarkHC_20x20; }
        }

        /// <summary>
        /// These two getters keep the DarkHC abbreviation in their public names, unlike most
        /// getters, which spell out HighContrast.
        /// </summary>
        public static Image ValueLists_DarkHC_16x16
        {
            get { return SharedResources.ValueLists_DarkHC_16x16; }
        }

        public static Image ValueLists_DarkHC_32x32
        {
            get { return SharedResources.ValueLists_DarkHC_32x32; }
        }

        /// <summary>
        /// ItemVariable has small and 20x20 sizes, each in Dark, dark high-contrast and Light
        /// forms, six getters in all.
        /// </summary>
        public static Image ItemVariable_Dark_Small
        {
            get { return SharedResources.ItemVariable_Dark_Small; }
        }

        public static Image ItemVariable_Dark_HighContrast_Small
        {
            get { return SharedResources.ItemVariable_DarkHC_Small; }
        }

        public static Image ItemVariable_Light_Small
        {
            get { return SharedResources.ItemVariable_Light_Small; }
        }

        public static Image ItemVariable_Dark_20x20
        {
            get { return SharedResources.ItemVariable_Dark_20x20; }
        }

        public static Image ItemVariable_Dark_HighContrast_20x20
        {
            get { return SharedResources.ItemVariable_DarkHC_20x20; }
        }

        public static Image ItemVariable_Light_20x20
        {
            get { return SharedResources.ItemVariable_Light_20x20; }
        }

        public static Image ToDo_Dark_20x20
        {
            get { return SharedResources.ToDo_Dark_20x20; }
        }

        public static Image ToDo_Dark_HighContrast_20x20
        {
            get { return SharedResources.ToDo_DarkHC_20x20; }
        }

        public static Image ToDo_Light_20x20
        {
            get { return SharedResources.ToDo_Light_20x20; }
        }

        /// <summary>
        /// lock_small and lock_disabled_small are lower-case resource names while the large one is
        /// Lock_32x32; the case matters when naming them in code.
        /// </summary>
        public static Image Lock_Small
        {
            get { return SharedResources.lock_small; }
        }

        /// <summary>
        /// The disabled look is a separate stored image; nothing in this class greys out the
        /// enabled lock at run time.
        /// </summary>
        public static Image Lock_Disabled_Small
        {
            get { return SharedResources.lock_disabled_small; }
        }

        public static Image Lock_Large
        {
            get { return SharedResources.Lock_32x32; }
        }

        /// <summary>
        /// The disabled add image is likewise a separate resource, Add_Disabled_16x16, rather than
        /// a change made to Add_Small.
        /// </summary>
        public static Image Add_Disabled_Small
        {
            get { return SharedResources.Add_Disabled_16x16; }
        }

        /// <summary>
        /// The asset picture is exposed only in dark high contrast, at 16x16 and 32x32.
        /// </summary>
        public static Image Asset_Dark_HighContrast_16x16
        {
            get { return SharedResources.Asset_DarkHC_16x16; }
        }

        public static Image Asset_Dark_HighContrast_32x32
        {
            get { return SharedResources.Asset_DarkHC_32x32; }
        }

        public static Image Connect_10x10
        {
            get { return SharedResources.Connect_10x10; }
        }

        public static Image Key_Down_16x16
        {
            get { return SharedResources.Key_Down_16x16; }
        }

        /// <summary>
        /// Getter and resource names differ here (WindowsIcon_16x16); the 32x32 getter below
        /// follows the same mapping.
        /// </summary>
        public static Image MicrosoftWindows_16x16
        {
            get { return SharedResources.WindowsIcon_16x16; }
        }

        public static Image MicrosoftWindows_32x32
        {
            get { return SharedResources.WindowsIcon_32x32; }
        }

        public static Image Server_Small
        {
            get { return SharedResources.Server_16x16; }
        }

        /// <summary>
        /// User_Small maps to User_16x16, and User_32x32 below keeps the same name as its resource.
        /// </summary>
        public static Image User_Small
        {
            get { return SharedResources.User_16x16; }
        }

        public static Image User_32x32
        {
            get { return SharedResources.User_32x32; }
        }

        public static Image Warning_Small
        {
            get { return SharedResources.Warning_16x16; }
        }

        /// <summary>
        /// The photo_* resources are all lower-case, including the darkHC infix, so tracing them
        /// means matching that exact spelling.
        /// </summary>
        public static Image Photo_Light_Small
        {
            get { return SharedResources.photo_light_small; }
        }

        public static Image Photo_Dark_Small
        {
            get { return SharedResources.photo_dark_small; }
        }

        public static Image Photo_Dark_HighContrast_Small
        {
            get { return SharedResources.photo_darkHC_small; }
        }

        /// <summary>
        /// The 20x20 photo images repeat the small set's three themes and its lower-case naming.
        /// </summary>
        public static Image Photo_Light_20x20
        {
            get { return SharedResources.photo_light_20x20; }
        }

        public static Image Photo_Dark_20x20
        {
            get { return SharedResources.photo_dark_20x20; }
        }

        public static Image Photo_Dark_HighContrast_20x20
        {
            get { return SharedResources.photo_darkHC_20x20; }
        }

        /// <summary>
        /// Camera shutter has only small sizes, in Light, Dark and dark high-contrast forms.
        /// </summary>
        public static Image CameraShutter_Light_Small
        {
            get { return SharedResources.CameraShutter_Light_Small; }
        }

        public static Image CameraShutter_Dark_Small
        {
            get { return SharedResources.CameraShutter_Dark_Small; }
        }

        public static Image CameraShutter_Dark_HighContrast_Small
        {
            get { return SharedResources.CameraShutter_DarkHC_Small; }
        }

        /// <summary>
        /// The FolderClosed_Dark and FolderOpen_Dark getters leave HighContrast out of their names
        /// but read DarkHC resources.
        /// </summary>
        public static Image FolderClosed_Dark_16x16
        {
            get { return SharedResources.FolderClosed_DarkHC_16x16; }
        }

        public static Image FolderClosed_Dark_32x32
        {
            get { return SharedResources.FolderClosed_DarkHC_32x32; }
        }

        public static Image FolderOpen_Dark_16x16
        {
            get { return SharedResources.FolderOpen_DarkHC_16x16; }
        }

        public static Image FolderOpen_Dark_32x32
        {
            get { return SharedResources.FolderOpen_DarkHC_32x32; }
        }

        /// <summary>
        /// Run_Small and Play_Dark_HighContrast_16x16 both return Play_DarkHC_16x16, so replacing
        /// that resource changes both.
        /// </summary>
        public static Image Run_Small
        {
            get { return SharedResources.Play_DarkHC_16x16; }
        }

        public static Image Play_Dark_HighContrast_32x32
        {
            get { return SharedResources.Play_DarkHC_32x32; }
        }

        public static Image Play_Dark_HighContrast_16x16
        {
            get { return SharedResources.Play_DarkHC_16x16; }
        }

        public static Image ApplyToAllAssets_Dark_Small
        {
            get { return SharedResources.ApplyToAllAssets_Dark_Small; }
        }

        /// <summary>
        /// The getter name says 16x16 but it reads ApplyToAllAssets_DarkHC_Small; the size comes
        /// from the name only.
        /// </summary>
        public static Image ApplyToAllAssets_Dark_HighContrast_16x16
        {
            get { return SharedResources.ApplyToAllAssets_DarkHC_Small; }
        }

        public static Image ApplyToAllAssets_Dark_HighContrast_32x32
        {
            get { return SharedResources.ApplyToAllAssets_DarkHC_32x32; }
        }

        public static Image ApplyToAllAssets_Light_Small
        {
            get { return SharedResources.ApplyToAllAssets_Light_Small; }
        }

        /// <summary>
        /// "Apply to selected assets" has Dark, dark high-contrast and Light small forms, matching
        /// the small set of "apply to all assets".
        /// </summary>
        public static Image ApplyToSelectedAssets_Dark_Small
        {
            get { return SharedResources.ApplyToSelectedAssets_Dark_Small; }
        }

        public static Image ApplyToSelectedAssets_Dark_HighContrast_Small
        {
            get { return SharedResources.ApplyToSelectedAssets_DarkHC_Small; }
        }

        public static Image ApplyToSelectedAssets_Light_Small
        {
            get { return SharedResources.ApplyToSelectedAssets_Light_Small; }
        }

        /// <summary>
        /// The AssetFiles and AttachFile getters all read Paperclip resources: AssetFiles at 20x20
        /// and AttachFile at 16x16, so both features draw on one picture family.
        /// </summary>
        public static Image AssetFiles_Dark_20x20
        {
            get { return SharedResources.Paperclip_Dark_20x20; }
        }

        public static Image AssetFiles_Dark_HighContrast_20x20
        {
            get { return SharedResources.Paperclip_DarkHC_20x20; }
        }

        public static Image AssetFiles_Light_20x20
        {
            get { return SharedResources.Paperclip_Light_20x20; }
        }

        public static Image AttachFile_Dark_Small
        {
            get { return SharedResources.Paperclip_Dark_16x16; }
        }

        public static Image AttachFile_Light_Small
        {
            get { return SharedResources.Paperclip_Light_16x16; }
        }

        public static Image AttachFile_Dark_HighContrast_16x16
        {
            get { return SharedResources.Paperclip_DarkHC_16x16; }
        }

        /// <summary>
        /// QuickAttach images come at 16x16 only, while the getter names say Small for the Dark and
        /// Light forms.
        /// </summary>
        public static Image QuickAttachFile_Dark_Small
        {
            get { return SharedResources.QuickAttach_Dark_16x16; }
        }

        public static Image QuickAttachFile_Dark_HighContrast_16x16
        {
            get { return SharedResources.QuickAttach_DarkHC_16x16; }
        }

        public static Image QuickAttachFile_Light_Small
        {
            get { return SharedResources.QuickAttach_Light_16x16; }
        }

        /// <summary>
        /// Scan history exists only at 20x20, in Light, Dark and dark high-contrast forms.
        /// </summary>
        public static Image ScanHistory_Light_20x20
        {
            get { return SharedResources.ScanHistory_Light_20x20; }
        }

        public static Image ScanHistory_Dark_20x20
        {
            get { return SharedResources.ScanHistory_Dark_20x20; }
        }

        public static Image ScanHistory_Dark_HighContrast_20x20
        {
            get { return SharedResources.ScanHistory_DarkHC_20x20; }
        }

        /// <summary>
        /// The generic picture comes in Small and 32x32; the resources share the getter names.
        /// </summary>
        public static Image GenericPicture_Small
        {
            get { return SharedResources.GenericPicture_Small; }
        }

        public static Image GenericPicture_32x32
        {
            get { return SharedResources.GenericPicture_32x32; }
        }

        /// <summary>
        /// The resource name differs from the getter only in the casing of "bar"
        /// (InfiniteProgressbar).
        /// </summary>
        public static Image InfiniteProgressBar
        {
            get { return SharedResources.InfiniteProgressbar; }
        }

        /// <summary>
        /// Reads the lower-case resource progress_round_green.
        /// </summary>
        public static Image InfiniteProgress_Round_Green
        {
            get { return SharedResources.progress_round_green; }
        }

        /// <summary>
        /// Search images: Dark at 24x24, and dark high contrast at 13x13, 24x24 and 32x32.
        /// </summary>
        public static Image Search_Dark_24x24
        {
            get { return SharedResources.Search_Dark_24x24; }
        }

        public static Image Search_Dark_HighContrast_13x13
        {
            get { return SharedResources.Search_DarkHC_13x13; }
        }

        public static Image Search_Dark_HighContrast_24x24
        {
            get { return SharedResources.Search_DarkHC_24x24; }
        }

        public static Image Search_Dark_HighContrast_32x32
        {
            get { return SharedResources.Search_DarkHC_32x32; }
        }

        /// <summary>
        /// Returns an Icon rather than an Image; it is the only top-level Icon getter, and the rest
        /// are grouped in the nested Icons class.
        /// </summary>
        public static Icon SearchButtonIcon
        {
            get { return SharedResources.SearchButtonIcon; }
        }

        public static Image SearchLogo_Large
        {
            get { return SharedResources.ZenneRixSearchLogo; }
        }

        /// <summary>
        /// Save at 24x24 and Small; Save_32x32 is declared further down.
        /// </summary>
        public static Image Save_24x24
        {
            get { return SharedResources.Save_24x24; }
        }

        public static Image Save_Small
        {
            get { return SharedResources.Save_Small; }
        }

        /// <summary>
        /// Save-as comes in 32x32 and Small, with resource names equal to the getter names.
        /// </summary>
        public static Image SaveAs_32x32
        {
            get { return SharedResources.SaveAs_32x32; }
        }

        public static Image SaveAs_Small
        {
            get { return SharedResources.SaveAs_Small; }
        }

        /// <summary>
        /// Loading a saved search has Dark and dark high-contrast 24x24 forms.
        /// </summary>
        public static Image SavedSearch_Load_Dark_24x24
        {
            get { return SharedResources.SavedSearch_Load_Dark_24x24; }
        }

        public static Image SavedSearch_Load_Dark_HighContrast_24x24
        {
            get { return SharedResources.SavedSearch_Load_DarkHC_24x24; }
        }

        /// <summary>
        /// The invalid-search image exists only at 32x32, in Dark and dark high-contrast forms.
        /// </summary>
        public static Image Search_Invalid_Dark_32x32
        {
            get { return SharedResources.Search_Invalid_Dark_32x32; }
        }

        public static Image Search_Invalid_Dark_HighContrast_32x32
        {
            get { return SharedResources.Search_Invalid_DarkHC_32x32; }
        }

        /// <summary>
        /// Error images at 32x32 and 16x16; the names match the resources.
        /// </summary>
        public static Image Error_32x32
        {
            get { return SharedResources.Error_32x32; }
        }

        public static Image Error_16x16
        {
            get { return SharedResources.Error_16x16; }
        }

        /// <summary>
        /// Signature exists only at 20x20, in the usual three themes.
        /// </summary>
        public static Image Signature_Dark_20x20
        {
            get { return SharedResources.Signature_Dark_20x20; }
        }

        public static Image Signature_Dark_HighContrast_20x20
        {
            get { return SharedResources.Signature_DarkHC_20x20; }
        }

        public static Image Signature_Light_20x20
        {
            get { return SharedResources.Signature_Light_20x20; }
        }

        /// <summary>
        /// Notepad comes at 20x20 and 16x16 in Dark and dark high contrast, but at 20x20 only in
        /// Light.
        /// </summary>
        public static Image Notepad_Dark_20x20
        {
            get { return SharedResources.Notepad_Dark_20x20; }
        }

        public static Image Notepad_Dark_16x16
        {
            get { return SharedResources.Notepad_Dark_16x16; }
        }

        public static Image Notepad_Dark_HighContrast_20x20
        {
            get { return SharedResources.Notepad_DarkHC_20x20; }
        }

        public static Image Notepad_Dark_HighContrast_16x16
        {
            get { return SharedResources.Notepad_DarkHC_16x16; }
        }

        public static Image Notepad_Light_20x20
        {
            get { return SharedResources.Notepad_Light_20x20; }
        }

        /// <summary>
        /// The getter writes the size as 23x16 while the resource uses 23_16; the high-contrast
        /// variant below differs in the same way.
        /// </summary>
        public static Image Barcode_Dark_23x16
        {
            get { return SharedResources.Barcode_Dark_23_16; }
        }

        public static Image Barcode_Dark_HighContrast_23x16
        {
            get { return SharedResources.Barcode_DarkHC_23_16; }
        }

        /// <summary>
        /// ID badge at 24x18 in Dark and dark high-contrast forms.
        /// </summary>
        public static Image IdBadge_Dark_24x18
        {
            get { return SharedResources.IdBadge_Dark_24x18; }
        }

        public static Image IdBadge_Dark_HighContrast_24x18
        {
            get { return SharedResources.IdBadge_DarkHC_24x18; }
        }

        /// <summary>
        /// The ExternalCarrier getters read CarrierTruck resources: Dark, dark high-contrast and
        /// Light at both 20x20 and 32x32, six in all.
        /// </summary>
        public static Image ExternalCarrier_Dark_20x20
        {
            get { return SharedResources.CarrierTruck_Dark_20x20; }
        }

        public static Image ExternalCarrier_Dark_HighContrast_20x20
        {
            get { return SharedResources.CarrierTruck_DarkHC_20x20; }
        }

        public static Image ExternalCarrier_Light_20x20
        {
            get { return SharedResources.CarrierTruck_Light_20x20; }
        }

        public static Image ExternalCarrier_Dark_32x32
        {
            get { return SharedResources.CarrierTruck_Dark_32x32; }
        }

        public static Image ExternalCarrier_Dark_HighContrast_32x32
        {
            get { return SharedResources.CarrierTruck_DarkHC_32x32; }
        }

        public static Image ExternalCarrier_Light_32x32
        {
            get { return SharedResources.CarrierTruck_Light_32x32; }
        }

        /// <summary>
        /// Manifest report and print labels are single 32x32 images.
        /// </summary>
        public static Image ManifestReport_32x32
        {
            get { return SharedResources.ManifestReport_32x32; }
        }

        public static Image PrintLabels_32x32
        {
            get { return SharedResources.PrintLabels_32x32; }
        }

        /// <summary>
        /// Reads InfoBarClose_10x10, so the clear-entry image and that resource are one and the
        /// same.
        /// </summary>
        public static Image ClearEntry_10x10
        {
            get { return SharedResources.InfoBarClose_10x10; }
        }

        /// <summary>
        /// Reads Eraser2_24x24, while the high-contrast 24x24 reads Eraser_DarkHC_24x24 and
        /// Eraser_Small reads Eraser_16x16; the 2 belongs to this one resource name.
        /// </summary>
        public static Image Eraser_24x24
        {
            get { return SharedResources.Eraser2_24x24; }
        }

        public static Image Eraser_Dark_HighContrast_24x24
        {
            get { return SharedResources.Eraser_DarkHC_24x24; }
        }

        /// <summary>
        /// Edit comes in Small, 14x12 and 32x32 (Edit_Large); the nested Icons class also holds a
        /// separate Edit icon.
        /// </summary>
        public static Image Edit_Small
        {
            get { return SharedResources.Edit_Small; }
        }

        public static Image Edit_14x12
        {
            get { return SharedResources.Edit_14x12; }
        }

        public static Image Edit_Large
        {
            get { return SharedResources.Edit_32x32; }
        }

        /// <summary>
        /// These two names carry no size or theme; the getters return whatever the resources hold.
        /// </summary>
        public static Image AssetDetails_NoSignatureFound
        {
            get { return SharedResources.AssetDetails_NoSignatureFound; }
        }

        public static Image AssetDetails_NoSnapshotFound
        {
            get { return SharedResources.AssetDetails_NoSnapshotFound; }
        }

        /// <summary>
        /// Viewing asset details has Dark and dark high-contrast small forms.
        /// </summary>
        public static Image ViewAssetDetails_Dark_Small
        {
            get { return SharedResources.ViewAssetDetails_Dark_Small; }
        }

        public static Image ViewAssetDetails_Dark_HighContrast_Small
        {
            get { return SharedResources.ViewAssetDetails_DarkHC_Small; }
        }

        /// <summary>
        /// Reads SubmitIcon_48x48; the getter drops "Icon" from the name but still returns an
        /// Image.
        /// </summary>
        public static Image Submit_48x48
        {
            get { return SharedResources.SubmitIcon_48x48; }
        }

        public static Image Cut_Small
        {
            get { return SharedResources.Cut_Small; }
        }

        /// <summary>
        /// The large paste resource is lower-case paste_32x32 while the small one is Paste_Small.
        /// </summary>
        public static Image Paste_32x32
        {
            get { return SharedResources.paste_32x32; }
        }

        public static Image Paste_Small
        {
            get { return SharedResources.Paste_Small; }
        }

        public static Image ImportImage_Small
        {
            get { return SharedResources.ImportImage_Small; }
        }

        /// <summary>
        /// Small eraser reads Eraser_16x16, which differs from the Eraser2 resource behind
        /// Eraser_24x24.
        /// </summary>
        public static Image Eraser_Small
        {
            get { return SharedResources.Eraser_16x16; }
        }

        /// <summary>
        /// The Barcode2 pair is separate from the Barcode_Dark 23x16 getters above.
        /// </summary>
        public static Image Barcode2_Small
        {
            get { return SharedResources.Barcode2_16x16; }
        }

        public static Image Barcode2_Large
        {
            get { return SharedResources.Barcode2_32x32; }
        }

        /// <summary>
        /// Line, square and circle tools each have a Dark and a dark high-contrast small image; the
        /// getters add "Tool" to the resource names.
        /// </summary>
        public static Image ShapeLineTool_Dark_Small
        {
            get { return SharedResources.ShapeLine_Dark_Small; }
        }

        public static Image ShapeSquareTool_Dark_Small
        {
            get { return SharedResources.ShapeSquare_Dark_Small; }
        }

        public static Image ShapeCircleTool_Dark_Small
        {
            get { return SharedResources.ShapeCircle_Dark_Small; }
        }

        public static Image ShapeLineTool_Dark_HighContrast_Small
        {
            get { return SharedResources.ShapeLine_DarkHC_Small; }
        }

        public static Image ShapeSquareTool_Dark_HighContrast_Small
        {
            get { return SharedResources.ShapeSquare_DarkHC_Small; }
        }

        public static Image ShapeCircleTool_Dark_HighContrast_Small
        {
            get { return SharedResources.ShapeCircle_DarkHC_Small; }
        }

        /// <summary>
        /// ShapeSize_1 to ShapeSize_5 read Line_1 to Line_5 at 130x40, with the number in each
        /// getter matching its resource, so ShapeSize_3_Dark_130x40 returns Line_3_Dark_130x40.
        /// </summary>
        public static Image ShapeSize_1_Dark_130x40
        {
            get { return SharedResources.Line_1_Dark_130x40; }
        }

        public static Image ShapeSize_2_Dark_130x40
        {
            get { return SharedResources.Line_2_Dark_130x40; }
        }

        public static Image ShapeSize_3_Dark_130x40
        {
            get { return SharedResources.Line_3_Dark_130x40; }
        }

        public static Image ShapeSize_4_Dark_130x40
        {
            get { return SharedResources.Line_4_Dark_130x40; }
        }

        public static Image ShapeSize_5_Dark_130x40
        {
            get { return SharedResources.Line_5_Dark_130x40; }
        }

        /// <summary>
        /// The ShapeSize button image comes in Small and Large, which map to 16x16 and 32x32 in
        /// Dark and dark high contrast.
        /// </summary>
        public static Image ShapeSize_Dark_Small
        {
            get { return SharedResources.ShapeSize_Dark_16x16; }
        }

        public static Image ShapeSize_Dark_Large
        {
            get { return SharedResources.ShapeSize_Dark_32x32; }
        }

        public static Image ShapeSize_Dark_HighContrast_Small
        {
            get { return SharedResources.ShapeSize_DarkHC_16x16; }
        }

        public static Image ShapeSize_Dark_HighContrast_Large
        {
            get { return SharedResources.ShapeSize_DarkHC_32x32; }
        }

        /// <summary>
        /// BrushWidth_1 through BrushWidth_5 map one to one by number to resources of the same
        /// name, in Dark and dark high-contrast 16x16 forms, ten getters in all.
        /// </summary>
        public static Image BrushWidth_1_Dark_16x16
        {
            get { return SharedResources.BrushWidth_1_Dark_16x16; }
        }

        public static Image BrushWidth_2_Dark_16x16
        {
            get { return SharedResources.BrushWidth_2_Dark_16x16; }
        }

        public static Image BrushWidth_3_Dark_16x16
        {
            get { return SharedResources.BrushWidth_3_Dark_16x16; }
        }

        public static Image BrushWidth_4_Dark_16x16
        {
            get { return SharedResources.BrushWidth_4_Dark_16x16; }
        }

        public static Image BrushWidth_5_Dark_16x16
        {
            get { return SharedResources.BrushWidth_5_Dark_16x16; }
        }

        public static Image BrushWidth_1_Dark_HighContrast_16x16
        {
            get { return SharedResources.BrushWidth_1_DarkHC_16x16; }
        }

        public static Image BrushWidth_2_Dark_HighContrast_16x16
        {
            get { return SharedResources.BrushWidth_2_DarkHC_16x16; }
        }

        public static Image BrushWidth_3_Dark_HighContrast_16x16
        {
            get { return SharedResources.BrushWidth_3_DarkHC_16x16; }
        }

        public static Image BrushWidth_4_Dark_HighContrast_16x16
        {
            get { return SharedResources.BrushWidth_4_DarkHC_16x16; }
        }

        public static Image BrushWidth_5_Dark_HighContrast_16x16
        {
            get { return SharedResources.BrushWidth_5_DarkHC_16x16; }
        }

        /// <summary>
        /// Large save image, separate from the 24x24 and Small save getters above.
        /// </summary>
        public static Image Save_32x32
        {
            get { return SharedResources.Save_32x32; }
        }

        /// <summary>
        /// Generic and database document images exist at 32x32 only.
        /// </summary>
        public static Image GenericDocument_32x32
        {
            get { return SharedResources.GenericDocument_32x32; }
        }

        public static Image DatabaseDocument_32x32
        {
            get { return SharedResources.DatabaseDocument_32x32; }
        }

        /// <summary>
        /// OpenFolder reads its own resources and is not the same as the FolderOpen_Dark getters
        /// above, which read FolderOpen_DarkHC resources.
        /// </summary>
        public static Image OpenFolder_32x32
        {
            get { return SharedResources.OpenFolder_32x32; }
        }

        public static Image OpenFolder_16x16
        {
            get { return SharedResources.OpenFolder_16x16; }
        }

        public static Image Printer_32x32
        {
            get { return SharedResources.Printer_32x32; }
        }

        /// <summary>
        /// Importing and exporting a label use separate large images.
        /// </summary>
        public static Image Label_Import_Large
        {
            get { return SharedResources.Label_Import_Large; }
        }

        public static Image Label_Export_Large
        {
            get { return SharedResources.Label_Export_Large; }
        }

        public static Image Label_Large
        {
            get { return SharedResources.Label_Large; }
        }

        /// <summary>
        /// Maps to Label_Small; the size is written in the getter name only.
        /// </summary>
        public static Image Label_16x16
        {
            get { return SharedResources.Label_Small; }
        }

        /// <summary>
        /// Reads Exit_32x32, a different resource from the one ExitButton_Large reads.
        /// </summary>
        public static Image Exit_Large
        {
            get { return SharedResources.Exit_32x32; }
        }

        /// <summary>
        /// The small print preview reads a DarkHC 16x16 resource while the large one reads
        /// PrintView_32x32, so the two sizes come from differently named resources.
        /// </summary>
        public static Image PrintPreview_Small
        {
            get { return SharedResources.PrintPreview_DarkHC_16x16; }
        }

        public static Image PrintPreview_Large
        {
            get { return SharedResources.PrintView_32x32; }
        }

        /// <summary>
        /// The label text component getters read Textbox resources at 16x16 and 32x32.
        /// </summary>
        public static Image LabelTextComponent_Small
        {
            get { return SharedResources.Textbox_16x16; }
        }

        public static Image LabelTextComponent_Large
        {
            get { return SharedResources.Textbox_32x32; }
        }

        public static Image Resize_Dark_HighContrast_16x16
        {
            get { return SharedResources.Resize_DarkHC_16x16; }
        }

        /// <summary>
        /// Reads a resource named just Properties, with no size or theme in its name.
        /// </summary>
        public static Image Properties_Small
        {
            get { return SharedResources.Properties; }
        }

        /// <summary>
        /// This getter and Settings_Dark_HighContrast_16x16 both return SettingsGear_DarkHC_16x16,
        /// so changing that resource changes both.
        /// </summary>
        public static Image Preferences_Dark_HighContrast_Small
        {
            get { return SharedResources.SettingsGear_DarkHC_16x16; }
        }

        /// <summary>
        /// The name has no theme word but the getter reads the dark high-contrast grid-lines
        /// toggle.
        /// </summary>
        public static Image GridLinesToggle_16x16
        {
            get { return SharedResources.GridLinesToggle_DarkHC_16x16; }
        }

        /// <summary>
        /// Label printer Small and Large map to DarkHC 16x16 and 32x32 resources even though the
        /// names say only Dark.
        /// </summary>
        public static Image LabelPrinter_Dark_Small
        {
            get { return SharedResources.LabelPrinter_DarkHC_16x16; }
        }

        public static Image LabelPrinter_Dark_Large
        {
            get { return SharedResources.LabelPrinter_DarkHC_32x32; }
        }

        /// <summary>
        /// Receive and sort label images are large only.
        /// </summary>
        public static Image ReceiveLabel_Large
        {
            get { return SharedResources.ReceiveLabel_Large; }
        }

        public static Image SortLabel_Large
        {
            get { return SharedResources.SortLabel_Large; }
        }

        /// <summary>
        /// Web comes in Large and Small, mapping to 32x32 and 16x16.
        /// </summary>
        public static Image Web_Large
        {
            get { return SharedResources.Web_32x32; }
        }

        public static Image Web_Small
        {
            get { return SharedResources.Web_16x16; }
        }

        public static Image SaveOrLoadSearch_32x32
        {
            get { return SharedResources.SaveOrLoadSearch_32x32; }
        }

        /// <summary>
        /// Settings_32x32 reads Settings_Large; the two high-contrast settings getters below read
        /// SettingsGear_DarkHC resources.
        /// </summary>
        public static Image Settings_32x32
        {
            get { return SharedResources.Settings_Large; }
        }

        public static Image Settings_Dark_HighContrast_32x32
        {
            get { return SharedResources.SettingsGear_DarkHC_32x32; }
        }

        public static Image Settings_Dark_HighContrast_16x16
        {
            get { return SharedResources.SettingsGear_DarkHC_16x16; }
        }

        public static Image RequiredField_Small
        {
            get { return SharedResources.RequiredField_Small; }
        }

        /// <summary>
        /// Four Control_ getters (tab, grid, dock layout, splitter) read DarkHC resources, while
        /// Control_Layout_16x16 reads a resource without that suffix; the dock layout getter maps
        /// to Control_DockPanel.
        /// </summary>
        public static Image Control_Tab_16x16
        {
            get { return SharedResources.Control_TabControl_DarkHC_16x16; }
        }

        public static Image Control_Grid_16x16
        {
            get { return SharedResources.Control_Grid_DarkHC_16x16; }
        }

        public static Image Control_DockLayout_16x16
        {
            get { return SharedResources.Control_DockPanel_DarkHC_16x16; }
        }

        public static Image Control_Splitter_16x16
        {
            get { return SharedResources.Control_Splitter_DarkHC_16x16; }
        }

        public static Image Control_Layout_16x16
        {
            get { return SharedResources.Control_Layout_16x16; }
        }

        /// <summary>
        /// Bring forward and send backward are 16x16 only.
        /// </summary>
        public static Image BringForward_16x16
        {
            get { return SharedResources.BringForward_16x16; }
        }

        public static Image SendBackward_16x16
        {
            get { return SharedResources.SendBackward_16x16; }
        }

        /// <summary>
        /// Manifest images come at 16x16, 20x20 and 32x32 in Dark and dark high contrast, six
        /// getters, each matching its resource name.
        /// </summary>
        public static Image Manifest_Dark_16x16
        {
            get { return SharedResources.Manifest_Dark_16x16; }
        }

        public static Image Manifest_Dark_20x20
        {
            get { return SharedResources.Manifest_Dark_20x20; }
        }

        public static Image Manifest_Dark_32x32
        {
            get { return SharedResources.Manifest_Dark_32x32; }
        }

        public static Image Manifest_Dark_HighContrast_16x16
        {
            get { return SharedResources.Manifest_DarkHC_16x16; }
        }

        public static Image Manifest_Dark_HighContrast_20x20
        {
            get { return SharedResources.Manifest_DarkHC_20x20; }
        }

        public static Image Manifest_Dark_HighContrast_32x32
        {
            get { return SharedResources.Manifest_DarkHC_32x32; }
        }

        /// <summary>
        /// Pin and unpin are separate 32x32 images, so a toggle reads whichever getter matches its
        /// state.
        /// </summary>
        public static Image Pin_Dark_32x32
        {
            get { return SharedResources.Pin_Dark_32x32; }
        }

        public static Image Unpin_Dark_32x32
        {
            get { return SharedResources.Unpin_Dark_32x32; }
        }

        public static Image Layout_Import_Large
        {
            get { return SharedResources.Layout_Import_Large; }
        }

        /// <summary>
        /// Blue and green refresh read RefreshArrow resources, a separate family from the
        /// Refresh_Light and Refresh_Dark getters near the end.
        /// </summary>
        public static Image Refresh_Blue_32x32
        {
            get { return SharedResources.RefreshArrow_Blue_32x32; }
        }

        public static Image Refresh_Green_16x16
        {
            get { return SharedResources.RefreshArrow_Green_16x16; }
        }

        public static Image Checkmark_Blue_32x32
        {
            get { return SharedResources.Checkmark_Blue_16x16; }
        }

        public static Image No_Small
        {
            get { return SharedResources.No_Small; }
        }

        /// <summary>
        /// Reads Revert_16x16, while the getter name says Small.
        /// </summary>
        public static Image Revert_Small
        {
            get { return SharedResources.Revert_16x16; }
        }

        /// <summary>
        /// Export to file is 32x32, and the green export image is small only.
        /// </summary>
        public static Image ExportToFile_32x32
        {
            get { return SharedResources.ExportToFile_32x32; }
        }

        public static Image Export_Green_Small
        {
            get { return SharedResources.Export_Green_Small; }
        }

        /// <summary>
        /// The Image form of the manage-layouts picture; the Icon form is in the nested Icons class
        /// and reads a separate _Icon resource.
        /// </summary>
        public static Image ManageScreenLayouts_32x32
        {
            get { return SharedResources.ManageScreenLayouts_32x32; }
        }

        /// <summary>
        /// AdvRels Large and Small map to the 32x32 and 16x16 resources.
        /// </summary>
        public static Image AdvRels_Large
        {
            get { return SharedResources.AdvRels_32x32; }
        }
        public static Image AdvRels_Small
        {
            get { return SharedResources.AdvRels_16x16; }
        }

        public static Image SettingsGears_Large
        {
            get { return SharedResources.SettingsGears_32x32; }
        }
        public static Image SettingsGears_Small
        {
            get { return SharedResources.SettingsGears_16x16; }
        }
        /// <summary>
        /// Returns SettingsGears_32x32, the same resource as SettingsGears_Large, so changing that
        /// resource affects both getters.
        /// </summary>
        public static Image SettingsGear_Dark_HighContrast_32x32
        {
            get { return SharedResources.SettingsGears_32x32; }
        }
        /// <summary>
        /// Shares SettingsGears_16x16 with SettingsGears_Small.
        /// </summary>
        public static Image SettingsGear_Dark_HighContrast_16x16
        {
            get { return SharedResources.SettingsGears_16x16; }
        }
        /// <summary>
        /// The name leaves out DarkHC, but the getter reads UserPermissions_DarkHC_32x32.
        /// </summary>
        public static Image UserPermissions_32x32
        {
            get { return SharedResources.UserPermissions_DarkHC_32x32; }
        }
        /// <summary>
        /// Download/export exists at 16x16, 32x32 and 48x48, all from Download_Export_DarkHC
        /// resources.
        /// </summary>
        public static Image DownloadExport_16x16
        {
            get { return SharedResources.Download_Export_DarkHC_16x16; }
        }
        public static Image DownloadExport_32x32
        {
            get { return SharedResources.Download_Export_DarkHC_32x32; }
        }
        public static Image DownloadExport_48x48
        {
            get { return SharedResources.Download_Export_DarkHC_48x48; }
        }
        /// <summary>
        /// Upload/import reads Upload_Import_DarkHC resources at 32x32 and 16x16.
        /// </summary>
        public static Image UploadImport_32x32
        {
            get { return SharedResources.Upload_Import_DarkHC_32x32; }
        }
        public static Image UploadImport_16x16
        {
            get { return SharedResources.Upload_Import_DarkHC_16x16; }
        }
        public static Image Reports_16x16
        {
            get { return SharedResources.Reports_16x16; }
        }
        public static Image Reports_32x32
        {
            get { return SharedResources.Reports_32x32; }
        }
        /// <summary>
        /// The small email reads Email2_DarkHC_16x16 while the large reads Email_DarkHC_32x32; the
        /// 2 appears only in the small resource name.
        /// </summary>
        public static Image Email_16x16
        {
            get { return SharedResources.Email2_DarkHC_16x16; }
        }
        public static Image Email_32x32
        {
            get { return SharedResources.Email_DarkHC_32x32; }
        }
        /// <summary>
        /// Email composition keeps the same names as its resources at both sizes.
        /// </summary>
        public static Image EmailComposition_16x16
        {
            get { return SharedResources.EmailComposition_16x16; }
        }
        public static Image EmailComposition_32x32
        {
            get { return SharedResources.EmailComposition_32x32; }
        }
        /// <summary>
        /// The process-queue, outbox and log getters below all drop DarkHC from their names but
        /// read DarkHC resources.
        /// </summary>
        public static Image EmailProcessQueue_16x16
        {
            get { return SharedResources.EmailProcessQueue_DarkHC_16x16; }
        }
        public static Image EmailProcessQueue_32x32
        {
            get { return SharedResources.EmailProcessQueue_DarkHC_32x32; }
        }
        public static Image EmailOutbox_16x16
        {
            get { return SharedResources.EmailOutbox_DarkHC_16x16; }
        }
        public static Image EmailOutbox_32x32
        {
            get { return SharedResources.EmailOutbox_DarkHC_32x32; }
        }
        public static Image Log_16x16
        {
            get { return SharedResources.Log_DarkHC_16x16; }
        }
        public static Image Log_32x32
        {
            get { return SharedResources.Log_DarkHC_32x32; }
        }
        public static Image SendMail_32x32
        {
            get { return SharedResources.SendMail_32x32; }
        }
        /// <summary>
        /// OK and Blocked each come at 16x16 and 32x32 under their own names.
        /// </summary>
        public static Image OK_16x16
        {
            get { return SharedResources.OK_16x16; }
        }
        public static Image OK_32x32
        {
            get { return SharedResources.OK_32x32; }
        }
        public static Image Blocked_16x16
        {
            get { return SharedResources.Blocked_16x16; }
        }
        public static Image Blocked_32x32
        {
            get { return SharedResources.Blocked_32x32; }
        }
        /// <summary>
        /// Client and mobile device images come at 32x32 and 16x16.
        /// </summary>
        public static Image Client_32x32
        {
            get { return SharedResources.Client_32x32; }
        }
        public static Image Client_16x16
        {
            get { return SharedResources.Client_16x16; }
        }
        public static Image MobileDevice_32x32
        {
            get { return SharedResources.MobileDevice_32x32; }
        }
        public static Image MobileDevice_16x16
        {
            get { return SharedResources.MobileDevice_16x16; }
        }
        public static Image ZenneRixDesktopClient_16x16
        {
            get { return SharedResources.ZenneRixDesktopClient_16x16; }
        }
        public static Image ZenneRixMobileClient_16x16
        {
            get { return SharedResources.ZenneRixMobileClient_16x16; }
        }
        /// <summary>
        /// Reads WebClient_16x16, a resource name without the prefix the getter carries.
        /// </summary>
        public static Image ZenneRixWebClient_16x16
        {
            get { return SharedResources.WebClient_16x16; }
        }
        /// <summary>
        /// Adding desktop, web and mobile clients each has a 32x32 and a 16x16 image, six getters
        /// matching their resources.
        /// </summary>
        public static Image Add_DesktopClient_32x32
        {
            get { return SharedResources.Add_DesktopClient_32x32; }
        }
        public static Image Add_DesktopClient_16x16
        {
            get { return SharedResources.Add_DesktopClient_16x16; }
        }
        public static Image Add_WebClient_32x32
        {
            get { return SharedResources.Add_WebClient_32x32; }
        }
        public static Image Add_WebClient_16x16
        {
            get { return SharedResources.Add_WebClient_16x16; }
        }
        public static Image Add_MobileClient_32x32
        {
            get { return SharedResources.Add_MobileClient_32x32; }
        }
        public static Image Add_MobileClient_16x16
        {
            get { return SharedResources.Add_MobileClient_16x16; }
        }
        /// <summary>
        /// InfoVar and Pickup each come at 32x32 and 16x16.
        /// </summary>
        public static Image InfoVar_32x32
        {
            get { return SharedResources.InfoVar_32x32; }
        }
        public static Image InfoVar_16x16
        {
            get { return SharedResources.InfoVar_16x16; }
        }
        public static Image Pickup_32x32
        {
            get { return SharedResources.Pickup_32x32; }
        }
        public static Image Pickup_16x16
        {
            get { return SharedResources.Pickup_16x16; }
        }
        /// <summary>
        /// Web download comes at 32x32 and 16x16.
        /// </summary>
        public static Image Web_Download_32x32
        {
            get { return SharedResources.Web_Download_32x32; }
        }
        public static Image Web_Download_16x16
        {
            get { return SharedResources.Web_Download_16x16; }
        }
        public static Image ZenneRixMobileUpdate_16x16
        {
            get { return SharedResources.ZenneRixMobileUpdate_16x16; }
        }
        public static Image Label_Add_32x32
        {
            get { return SharedResources.Label_Add_32x32; }
        }
        /// <summary>
        /// Group and group-assign read DarkHC resources although the names leave that out.
        /// </summary>
        public static Image Group_32x32
        {
            get { return SharedResources.Group_DarkHC_32x32; }
        }
        public static Image Group_16x16
        {
            get { return SharedResources.Group_DarkHC_16x16; }
        }
        public static Image GroupAssign_32x32
        {
            get { return SharedResources.GroupAssign_DarkHC_32x32; }
        }
        /// <summary>
        /// Reads Permissions_Add_16x16; the resource name has a plural that the getter does not.
        /// </summary>
        public static Image Permission_Add_16x16
        {
            get { return SharedResources.Permissions_Add_16x16; }
        }
        /// <summary>
        /// Information comes at 32x32 and 16x16.
        /// </summary>
        public static Image Information_32x32
        {
            get { return SharedResources.Information_32x32; }
        }
        public static Image Information_16x16
        {
            get { return SharedResources.Information_16x16; }
        }
        public static Image ZenneRixAuthentication_16x16
        {
            get { return SharedResources.ZenneRixAuthentication_16x16; }
        }
        /// <summary>
        /// Status comes at 32x32 and 16x16.
        /// </summary>
        public static Image Status_32x32
        {
            get { return SharedResources.Status_32x32; }
        }
        public static Image Status_16x16
        {
            get { return SharedResources.Status_16x16; }
        }
        /// <summary>
        /// The name says Dark but the getter reads PrintRecipLabel_DarkHC_16x16.
        /// </summary>
        public static Image PrintRecipLabel_Dark_16x16
        {
            get { return SharedResources.PrintRecipLabel_DarkHC_16x16; }
        }
        public static Image MobileExpressDeployment_Dark_HighContrast_16x16
        {
            get { return SharedResources.MobileExpressDeployment_DarkHC_16x16; }
        }
        /// <summary>
        /// Tools and ScreenLayout come in dark high contrast at 32x32 and 16x16; the screen layout
        /// button image is the separate ScreenLayoutsButton_Large getter above.
        /// </summary>
        public static Image Tools_Dark_HighContrast_32x32
        {
            get { return SharedResources.Tools_DarkHC_32x32; }
        }
        public static Image Tools_Dark_HighContrast_16x16
        {
            get { return SharedResources.Tools_DarkHC_16x16; }
        }
        public static Image ScreenLayout_Dark_HighContrast_32x32
        {
            get { return SharedResources.ScreenLayout_DarkHC_32x32; }
        }
        public static Image ScreenLayout_Dark_HighContrast_16x16
        {
            get { return SharedResources.ScreenLayout_DarkHC_16x16; }
        }
        /// <summary>
        /// Remove-from and assign-to arrows are a 20x20 pair.
        /// </summary>
        public static Image RemoveFromArrows_20x20
        {
            get { return SharedResources.RemoveFromArrows_20x20; }
        }
        public static Image AssignToArrows_20x20
        {
            get { return SharedResources.AssignToArrows_20x20; }
        }
        public static Image GarteTec_Logo_450x450
        {
            get { return SharedResources.GarteTec_Logo_450x450; }
        }
        /// <summary>
        /// Calendar reads DarkHC resources at 16x16 and 32x32.
        /// </summary>
        public static Image Calendar_16x16
        {
            get { return SharedResources.Calendar_DarkHC_16x16; }
        }
        public static Image Calendar_32x32
        {
            get { return SharedResources.Calendar_DarkHC_32x32; }
        }
        /// <summary>
        /// ServerActions reads resources named Action at 32x32 and 16x16.
        /// </summary>
        public static Image ServerActions_32x32
        {
            get { return SharedResources.Action_32x32; }
        }
        public static Image ServerActions_16x16
        {
            get { return SharedResources.Action_16x16; }
        }
        /// <summary>
        /// The four pagination images (first, last, next, previous) are 16x16 only.
        /// </summary>
        public static Image Paginate_First_16x16
        {
            get { return SharedResources.Paginate_First_16x16; }
        }
        public static Image Paginate_Last_16x16
        {
            get { return SharedResources.Paginate_Last_16x16; }
        }
        public static Image Paginate_Next_16x16
        {
            get { return SharedResources.Paginate_Next_16x16; }
        }
        public static Image Paginate_Previous_16x16
        {
            get { return SharedResources.Paginate_Previous_16x16; }
        }
        /// <summary>
        /// Reads Started_Green_16x16, whose name differs from the getter's.
        /// </summary>
        public static Image Stared_Green_16x16
        {
            get { return SharedResources.Started_Green_16x16; }
        }
        public static Image Ended_Green_16x16
        {
            get { return SharedResources.Ended_Green_16x16; }
        }
        /// <summary>
        /// Phone and database come at 16x16 and 32x32.
        /// </summary>
        public static Image Phone_16x16
        {
            get { return SharedResources.Phone_16x16; }
        }
        public static Image Phone_32x32
        {
            get { return SharedResources.Phone_32x32; }
        }
        public static Image Database_16x16
        {
            get { return SharedResources.Database_16x16; }
        }
        public static Image Database_32x32
        {
            get { return SharedResources.Database_32x32; }
        }
        public static Image ConvertDataToFileTask_16x16
        {
            get { return SharedResources.ConvertDataToFileTask_16x16; }
        }
        public static Image ZenneRixKioskClient_16x16
        {
            get { return SharedResources.ZenneRixKioskClient_16x16; }
        }
        public static Image ZenneRixKioskClient_32x32
        {
            get { return SharedResources.ZenneRixKioskClient_32x32; }
        }
        /// <summary>
        /// Reads ...PrintAgent resources while the getter names say PrinterAgent; the 32x32 getter
        /// below follows the same mapping.
        /// </summary>
        public static Image ZenneRixKioskPrinterAgent_16x16
        {
            get { return SharedResources.ZenneRixKioskPrintAgent_16x16; }
        }
        public static Image ZenneRixKioskPrinterAgent_32x32
        {
            get { return SharedResources.ZenneRixKioskPrintAgent_32x32; }
        }
        public static Image Android_16x16
        {
            get { return SharedResources.Android_16x16; }
        }
        public static Image Android_32x32
        {
            get { return SharedResources.Android_32x32; }
        }
        public static Image Apple_16x16
        {
            get { return SharedResources.Apple_16x16; }
        }
        public static Image Apple_32x32
        {
            get { return SharedResources.Apple_32x32; }
        }
        public static Image ElriNor_16x16
        {
            get { return SharedResources.ElriNor_16x16; }
        }
        public static Image ElriNor_32x32
        {
            get { return SharedResources.ElriNor_32x32; }
        }
        public static Image IntraManagementConsole_16x16
        {
            get { return SharedResources.IntraManagementConsole_16x16; }
        }
        public static Image IntraManagementConsole_32x32
        {
            get { return SharedResources.IntraManagementConsole_32x32; }
        }
        /// <summary>
        /// Report builder and flask images come at 32x32 and 16x16.
        /// </summary>
        public static Image ReportBuilder_32x32
        {
            get { return SharedResources.ReportBuilder_32x32; }
        }
        public static Image ReportBuilder_16x16
        {
            get { return SharedResources.ReportBuilder_16x16; }
        }
        public static Image Flask_32x32
        {
            get { return SharedResources.Flask_32x32; }
        }
        public static Image Flask_16x16
        {
            get { return SharedResources.Flask_16x16; }
        }
        /// <summary>
        /// clock_16x16, textfile_* and sourcecode_16x16 are lower-case resource names.
        /// </summary>
        public static Image Clock_16x16
        {
            get { return SharedResources.clock_16x16; }
        }
        public static Image TextFile_16x16
        {
            get { return SharedResources.textfile_16x16; }
        }
        public static Image TextFile_32x32
        {
            get { return SharedResources.textfile_32x32; }
        }
        /// <summary>
        /// Run_Green_16x16 has its own resource and is a different image from Run_Small, which
        /// reads Play_DarkHC_16x16.
        /// </summary>
        public static Image Run_Green_16x16
        {
            get { return SharedResources.Run_Green_16x16; }
        }
        public static Image SourceCode_16x16
        {
            get { return SharedResources.sourcecode_16x16; }
        }
        public static Image AdobeReader_16x16
        {
            get { return SharedResources.AdobeAcrobat_16x16; }
        }
        public static Image AdobeReader_32x32
        {
            get { return SharedResources.AdobeAcrobat_32x32; }
        }
        public static Image MsWord_16x16
        {
            get { return SharedResources.MsWord_16x16; }
        }
        public static Image MsWord_32x32
        {
            get { return SharedResources.MsWord_32x32; }
        }
        public static Image MsExcel_16x16
        {
            get { return SharedResources.MsExcel_16x16; }
        }
        public static Image MsExcel_32x32
        {
            get { return SharedResources.MsExcel_32x32; }
        }
        /// <summary>
        /// Cloud, Send, Refresh and ConfigurationSet each have Dark and Light forms at 16x16 and
        /// 32x32, four getters per family.
        /// </summary>
        public static Image Cloud_Dark_16x16
        {
            get { return SharedResources.Cloud_Dark_16x16; }
        }
        public static Image Cloud_Dark_32x32
        {
            get { return SharedResources.Cloud_Dark_32x32; }
        }
        public static Image Cloud_Light_16x16
        {
            get { return SharedResources.Cloud_Light_16x16; }
        }
        public static Image Cloud_Light_32x32
        {
            get { return SharedResources.Cloud_Light_32x32; }
        }
        public static Image Send_Light_16x16
        {
            get { return SharedResources.Send_Light_16x16; }
        }
        public static Image Send_Light_32x32
        {
            get { return SharedResources.Send_Light_32x32; }
        }
        public static Image Send_Dark_16x16
        {
            get { return SharedResources.Send_Dark_16x16; }
        }
        public static Image Send_Dark_32x32
        {
            get { return SharedResources.Send_Dark_32x32; }
        }
        /// <summary>
        /// These Refresh getters read Refresh_ resources, which differ from the RefreshArrow images
        /// behind Refresh_Blue_32x32 and Refresh_Green_16x16.
        /// </summary>
        public static Image Refresh_Light_16x16
        {
            get { return SharedResources.Refresh_Light_16x16; }
        }
        public static Image Refresh_Light_32x32
        {
            get { return SharedResources.Refresh_Light_32x32; }
        }
        public static Image Refresh_Dark_16x16
        {
            get { return SharedResources.Refresh_Dark_16x16; }
        }
        public static Image Refresh_Dark_32x32
        {
            get { return SharedResources.Refresh_Dark_32x32; }
        }
        public static Image ConfigurationSet_Dark_32x32
        {
            get { return SharedResources.ConfigurationSet_Dark_32x32; }
        }
        public static Image ConfigurationSet_Dark_16x16
        {
            get { return SharedResources.ConfigurationSet_Dark_16x16; }
        }
        public static Image ConfigurationSet_Light_32x32
        {
            get { return SharedResources.ConfigurationSet_Light_32x32; }
        }
        public static Image ConfigurationSet_Light_16x16
        {
            get { return SharedResources.ConfigurationSet_Light_16x16; }
        }

        /// <summary>
        /// Groups the members that return System.Drawing.Icon rather than Image; a Form's Icon
        /// property takes an Icon, which an Image cannot fill.
        /// </summary>
        public static class Icons
        {
            /// <summary>
            /// Reads an _Icon resource, separate from the label designer button images above.
            /// </summary>
            public static Icon ZenneRixLabelDesigner
            {
                get { return SharedResources.ZenneRixLabelDesignerButton_Icon; }
            }

            public static Icon ManageScreenLayouts
            {
                get { return SharedResources.ManageScreenLayouts_Icon; }
            }

            /// <summary>
            /// The Add and Edit icons are separate resources from the Add_ and Edit_ images at the
            /// top level.
            /// </summary>
            public static Icon Add
            {
                get { return SharedResources.Add_Icon; }
            }

            public static Icon Edit
            {
                get { return SharedResources.Edit_Icon; }
            }

            /// <summary>
            /// Reads the resource sclmgmt; it differs in name from the IntraManagementConsole Image
            /// getters.
            /// </summary>
            public static Icon ZenneRixManagementConsole
            {
                get { return SharedResources.sclmgmt; }
            }

            /// <summary>
            /// Reads scldesktop, a different resource from the two Image getters with the same name
            /// as this icon.
            /// </summary>
            public static Icon ElriNor
            {
                get { return SharedResources.scldesktop; }
            }
        }

        /// <summary>
        /// The only members that read FilesResource instead of SharedResources; each returns its
        /// layout string unchanged, and any parsing is left to the caller.
        /// </summary>
        public static class DockLayouts
        {
            public static String DefaultReceiveVerifyDockLayout
            {
                get { return FilesResource.ReceiveVerifyDockLayout; }
            }

            public static String DefaultSortDockLayout
            {
                get { return FilesResource.SortDockLayout; }
            }

            public static String DefaultToDoDockLayout
            {
                get { return FilesResource.ToDoDockLayout; }
            }
        }

        /// <summary>
        /// Holds the one member that returns a Stream.
        /// </summary>
        public static class Sounds
        {
            /// <summary>
            /// Returns SharedResources.FLAG_SOUND as it is; this getter neither rewinds nor copies
            /// the stream, so position and disposal are left to that property and to the caller.
            /// </summary>
            public static Stream FlagSound
            {
                get { return SharedResources.FLAG_SOUND; }
            }
        }

        /// <summary>
        /// Report data comes in two forms: a byte array and a string.
        /// </summary>
        public static class Reports
        {
            /// <summary>
            /// Returns the array held by SharedResources.BlankReport without making a copy here, so
            /// whether writing into it affects later reads depends on that property.
            /// </summary>
            public static Byte[] BlankReport
            {
                get { return SharedResources.BlankReport; }
            }

            /// <summary>
            /// Returns the ReportCode string unchanged; nothing here compiles or checks it.
            /// </summary>
            public static String ReportCode
            {
                get { return SharedResources.ReportCode; }
            }
        }
    }
#pragma warning restore 1591
}
