#!/usr/bin/env python3
"""Stand-in for the FPGA board that reads an MCP3202 ADC and talks over a USB UART.

python3 stubs/fpga_board.py COMn AD0 AD1
makes a pseudo-terminal, links its slave as COMn in the current folder, and every 100 ms writes
the current channel's value as two bytes, high byte first; each byte it reads, 0 or 1, selects
the channel. It runs until it is ended, and removes its link then."""
import os, pty, select, signal, sys, time, tty

port, values = sys.argv[1], [int(value) for value in sys.argv[2:4]]
master, slave = pty.openpty()
tty.setraw(slave)
os.set_blocking(master, False)
signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
os.symlink(os.ttyname(slave), port)
try:
    channel, next_write = 0, time.monotonic()
    while True:
        if select.select([master], [], [], max(0, next_write - time.monotonic()))[0]:
            for byte in os.read(master, 64):
                if byte in (0, 1):
                    channel = byte
        if time.monotonic() >= next_write:
            next_write += 0.1
            try:
                os.write(master, values[channel].to_bytes(2, "big"))
            except BlockingIOError:
                pass  # nobody reads the port: the buffer is full, as a board's would overflow
except KeyboardInterrupt:
    pass
finally:
    os.remove(port)
