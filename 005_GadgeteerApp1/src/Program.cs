using System;
using System.Threading;
using Microsoft.SPOT;
using GT = Gadgeteer;
using GTM = Gadgeteer.Modules;
using GHIElectronics.Gadgeteer;
using Gadgeteer.Modules.GHIElectronics;

namespace GadgeteerApp1
{
    public class Program : GT.Program
    {
        private Joystick joystick;
        private UsbClientSP usbClientSP;
        private LED7R led7r;

        /// <summary>
        /// This starts at 0 and is changed only by the joystick handler.
        /// </summary>
        int count;

        public static void Main()
        {
            // The mainboard is set before any module is constructed, because modules bind to its
            // sockets.
            GT.Program.Mainboard = new FEZHydra();
            Program program = new Program();
            program.InitializeModules();
            program.ProgramStarted();
            program.Run();
        }

        private void InitializeModules()
        {
            // The numbers are the mainboard socket numbers the modules are plugged into.
            usbClientSP = new UsbClientSP(2);
            led7r = new LED7R(13);
            joystick = new Joystick(14);
            // Counting happens only on a press. No timer changes the count.
            joystick.JoystickPressed += joystick_JoystickPressed;
        }

        // This method is run when the mainboard is powered up or reset.   
        public void ProgramStarted()
        {
            /*******************************************************************************************
            Modules added in the Program.gadgeteer designer view are used by typing 
            their name followed by a period, e.g.  button.  or  camera.
            
            Many modules generate useful events. Type +=<tab><tab> to add a handler to an event, e.g.:
                button.ButtonPressed +=<tab><tab>
            
            If you want to do something periodically, use a GT.Timer and handle its Tick event, e.g.:
                GT.Timer timer = new GT.Timer(1000); // every second (1000ms)
                timer.Tick +=<tab><tab>
                timer.Start();
            *******************************************************************************************/

            // Use Debug.Print to show messages in Visual Studio's "Output" window during debugging.
            Debug.Print("Program Started");
            // This light is on at start-up even though the count is still 0. The first press
            // rewrites all seven lights from the count.
            led7r.TurnLightOn(7, false);            
        }

        void joystick_JoystickPressed(Joystick sender, Joystick.JoystickState state)
        {
            Debug.Print("Joystick pressed");
            // The counter goes up to 0xFF (255), and the next press after that sets it back to 0.
            if(count < 0xFF){
                count++;
            }
            else{
                count = 0;
            }
            Debug.Print(count.ToString());
            int remainder = count;
            // Each step takes the quotient by a power of two, then keeps only the remainder for
            // the next step, so lights 7 down to 1 stand for 64, 32, 16, 8, 4, 2 and 1. For a
            // count of 37, lights 6, 3 and 1 are on (32 + 4 + 1).
            // The lights hold only the low seven bits: from 128 on they show the count less 128.
            if(remainder / 64 % 2 == 1){
                led7r.TurnLightOn(7, false);
            }
            else{
                led7r.TurnLightOff(7);
            }            
            remainder %= 64;
            if(remainder / 32 == 1){
                led7r.TurnLightOn(6, false);
            }
            else{
                led7r.TurnLightOff(6);
            }
            remainder %= 32;
            if(remainder / 16 == 1){
                led7r.TurnLightOn(5, false);
            }
            else{
                led7r.TurnLightOff(5);
            }
            remainder %= 16;
            if(remainder / 8 == 1){
                led7r.TurnLightOn(4, false);
            }
            else{
                led7r.TurnLightOff(4);
            }
            remainder %= 8;
            if(remainder / 4 == 1){
                led7r.TurnLightOn(3, false);
            }
            else{
                led7r.TurnLightOff(3);
            }
            remainder %= 4;
            if(remainder / 2 == 1){
                led7r.TurnLightOn(2, false);
            }
            else{
                led7r.TurnLightOff(2);
            }
            remainder %= 2;
            if(remainder / 1 == 1){
                led7r.TurnLightOn(1, false);
            }
            else{
                led7r.TurnLightOff(1);
            }
        }
    }
}
