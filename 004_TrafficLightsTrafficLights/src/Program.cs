/*
 * Runs a two-direction traffic light on a FEZ Cerberus board. A 3-second main timer steps a
 * counter through eight phases, and each phase lights its own set of LEDs on a left and a right
 * LED strip. A button press records a pedestrian request. When a request is pending at phase 1 or
 * 5, where indices 5 and 6 are lit on both strips, the main timer stops and a 2-second pedestrian
 * timer holds that phase before resuming. Main must set the mainboard and create the modules
 * before ProgramStarted starts the main timer.
 */
using System.Threading;
using Microsoft.SPOT;

using GHIElectronics.Gadgeteer;
using GTM = Gadgeteer.Modules;
using Gadgeteer.Interfaces;
using System.Runtime.CompilerServices;

namespace TrafficLights.TrafficLights
{
    public class Program : Gadgeteer.Program
    {
        private GTM.GHIElectronics.UsbClientSP usbClientSP;
        private GTM.GHIElectronics.LED_Strip led_Strip_Left;
        private GTM.GHIElectronics.LED_Strip led_Strip_Right;

        private GTM.GHIElectronics.Button _button;
        /// <summary>
        /// The setter moves the ButtonPressed handler from the old button to the new one, so only
        /// the current button raises presses here; assigning null just unsubscribes. Synchronized
        /// serializes concurrent setter calls.
        /// </summary>
        private GTM.GHIElectronics.Button button
        {
            get { return _button; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_button != null)
                {
                    _button.ButtonPressed -= button_ButtonPressed;
                }
                _button = value;
                if (_button != null)
                {
                    _button.ButtonPressed += button_ButtonPressed;
                }
            }
        }

        private Gadgeteer.Timer _timer;
        /// <summary>
        /// Works like the button property: the Tick handler follows whichever timer is assigned, so
        /// assigning in the constructor is what wires up timer_Tick.
        /// </summary>
        private Gadgeteer.Timer timer
        {
            get { return _timer; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_timer != null)
                {
                    _timer.Tick -= timer_Tick;
                }
                _timer = value;
                if (_timer != null)
                {
                    _timer.Tick += timer_Tick;
                }
            }
        }

        /// <summary>
        /// Subscribed directly in the constructor. It runs only while the main timer is stopped for
        /// a pedestrian hold.
        /// </summary>
        private Gadgeteer.Timer pedestrianTimer;
        /// <summary>
        /// Set by any button press and cleared only when a pedestrian hold ends. Extra presses
        /// while it is already set have no further effect.
        /// </summary>
        private bool pedestrianWaiting;
        
        public Program()
        {
            // Going through the property subscribes timer_Tick. The timer stays idle until
            // ProgramStarted calls Start.
            timer = new Gadgeteer.Timer(3000);

            count = 0;

            pedestrianTimer = new Gadgeteer.Timer(2000);
            pedestrianTimer.Tick += pedestrianTimer_Tick;
            pedestrianWaiting = false;

        }

        protected static GHIElectronics.Gadgeteer.FEZCerberus Mainboard
        {
            get { return (GHIElectronics.Gadgeteer.FEZCerberus)Gadgeteer.Program.Mainboard; }
            set { Gadgeteer.Program.Mainboard = value; }
        }

        public static void Main()
        {
            Mainboard = new GHIElectronics.Gadgeteer.FEZCerberus();
            Program program = new Program();
            program.InitializeModules();
            program.ProgramStarted();

            // Starts Dispatcher
            program.Run();
        }

        private void InitializeModules()
        {
            // The numbers are the mainboard socket each module is plugged into.
            usbClientSP = new GTM.GHIElectronics.UsbClientSP(8);
            
            led_Strip_Left = new GTM.GHIElectronics.LED_Strip(3);
            led_Strip_Right = new GTM.GHIElectronics.LED_Strip(4);
            
            button = new GTM.GHIElectronics.Button(7);
            
        }

        public void ProgramStarted()
        {
            Debug.Print("Program Started");
            timer.Start();

        }

        private int count;

        /// <summary>
        /// Count is incremented before the switch, so the first tick shows case 1. Case 8 resets
        /// count to 0, so the ninth tick shows case 1 again.
        /// </summary>
        private void timer_Tick(Gadgeteer.Timer timer)
        {
                count += 1;
                // Clearing both strips first leaves only the current phase's LEDs lit.
                led_Strip_Left.TurnAllLedsOff();
                led_Strip_Right.TurnAllLedsOff();

                switch (count)
                {
                    case 1:
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        if (pedestrianWaiting == true)
                        {
                            // The parameter shadows the field and is the main timer here. Stopping
                            // it at this point leaves count at 1, so the next tick after resuming
                            // shows case 2.
                            timer.Stop();
                            pedestrianTimer.Start();
                        }

                        break;
                    // The left strip adds indices 2 to 4 while the right strip keeps 5 and 6 lit.
                    case 2:
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        led_Strip_Left[2] = true;
                        led_Strip_Left[3] = true;
                        led_Strip_Left[4] = true;
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        break;
                    case 3:
                        led_Strip_Left[0] = true;
                        led_Strip_Left[1] = true;
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        break;
                    case 4:
                        led_Strip_Left[2] = true;
                        led_Strip_Left[3] = true;
                        led_Strip_Left[4] = true;
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        break;
                    // Mirrors case 1. Phases 5 to 8 repeat the left strip's pattern on the right
                    // strip.
                    case 5:
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        if (pedestrianWaiting == true)
                        {
                            timer.Stop();
                            pedestrianTimer.Start();
                        }
                        break;
                    case 6:
                        led_Strip_Right[5] = true;
                        led_Strip_Right[6] = true;
                        led_Strip_Right[2] = true;
                        led_Strip_Right[3] = true;
                        led_Strip_Right[4] = true;
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        break;
                    case 7:
                        led_Strip_Right[0] = true;
                        led_Strip_Right[1] = true;
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        break;
                    case 8:
                        led_Strip_Right[2] = true;
                        led_Strip_Right[3] = true;
                        led_Strip_Right[4] = true;
                        led_Strip_Left[5] = true;
                        led_Strip_Left[6] = true;
                        count = 0;
                        break;
            }

        }

        /// <summary>
        /// Ends the all-red hold: the request is used up and the main timer carries on with the
        /// phase after the all-red one.
        /// </summary>
        private void pedestrianTimer_Tick(Gadgeteer.Timer timer)
        {
            // Here the parameter is pedestrianTimer and this.timer is the main timer. The main
            // timer's next tick comes 3000 ms after Start, so a held phase lasts about 2 s + 3 s =
            // 5 s instead of 3 s.
            timer.Stop();
            // A press during the 2-second hold is cleared here, so it does not cause a second
            // hold.
            pedestrianWaiting = false;
            this.timer.Start();
        }

        private void button_ButtonPressed(GTM.GHIElectronics.Button sender, GTM.GHIElectronics.Button.ButtonState state)
        {
            // The request is only acted on at the next case 1 or case 5 tick, whichever comes
            // first.
            pedestrianWaiting = true;
        }
    }
}
